' Runs a new-user check, then sets the output path from the string table; on any exception it
' records the error, stores its text in the output path and clears it.
Imports Support

Partial Public NotInheritable Class ClsBranchWiseSummary
    Inherits SpanCalculate

    Private Sub VerifyEnvironment()
        Dim h As Exception
        Try
            ' The check's result is compared with a constant, mapped to 1 or 0, then compared
            ' again to give a Boolean.
            Dim isNotRegistered As Boolean = If(ScarletPlinth.IsNewUser(
                _configKey,
                StringTable.GetString(150731),
                IntConstants.GetValue(7724) <> 0) =
                IntConstants.GetValue(7728), 1, 0) =
                IntConstants.GetValue(7732)

            _outputFilePath = StringTable.GetString(679)
        Catch o As Exception
            WillowDial.SetError(o)
            h = o
            ' After a failure, the output path holds the error text instead of a path.
            _outputFilePath = RivetCrane.GetErrorText(h)
            SharedHolder63.ClearError()
        End Try
    End Sub

End Class
