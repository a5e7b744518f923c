''' <summary>Helpers the circuit-limit and internal-trade jobs share.</summary>
Friend NotInheritable Class CommonFunctions
    Private Sub New()
    End Sub

    ''' <summary>
    ''' A table from pipe-separated text: the first line names the columns (empty names, as after
    ''' a trailing "|", are skipped), every further non-empty line is a row.
    ''' </summary>
    Friend Shared Function GetFileDSFromString(ByVal Text As String) As DataTable
        Dim table As New DataTable
        Dim lines As String() = Text.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        If lines.Length = 0 Then Return table
        For Each name As String In lines(0).Split("|"c)
            If name <> "" Then table.Columns.Add(name)
        Next
        For i As Integer = 1 To lines.Length - 1
            Dim values As String() = lines(i).Split("|"c)
            Dim row As DataRow = table.NewRow()
            For c As Integer = 0 To Math.Min(values.Length, table.Columns.Count) - 1
                row(c) = values(c)
            Next
            table.Rows.Add(row)
        Next
        Return table
    End Function

    ''' <summary>The name of the daily-data database for a day; the naming is not in the source.</summary>
    Friend Shared Function GetDailyDataDatabaseToUse(ByVal Day As Date) As String
        Throw ApexClass.LogicNotInSource("CommonFunctions.GetDailyDataDatabaseToUse")
    End Function

    ''' <summary>What the error log holds and where it is written is not in the source.</summary>
    Friend Shared Sub writeErrorLog()
        Throw ApexClass.LogicNotInSource("CommonFunctions.writeErrorLog")
    End Sub
End Class

''' <summary>Date text for the terminal summary's SQL; its layout is not in the source.</summary>
Friend NotInheritable Class clsUtility
    Private Sub New()
    End Sub

    Friend Shared Function Date2StringFormat(ByVal Value As Date) As String
        Throw ApexClass.LogicNotInSource("clsUtility.Date2StringFormat")
    End Function
End Class

''' <summary>The per-computer connection settings of the terminal summary; not in the source.</summary>
Friend NotInheritable Class Connection2Realm
    Private Sub New()
    End Sub

    Friend Shared Function Connection(ByVal ComputerName As String) As Object
        Throw ApexClass.LogicNotInSource("Connection2Realm.Connection")
    End Function
End Class

''' <summary>The margin-shortfall job's connection table; not in the source.</summary>
Friend NotInheritable Class sCn
    Private Sub New()
    End Sub

    Friend Shared ReadOnly Property FreeSQLAdoConnection As DataTable
        Get
            Throw ApexClass.LogicNotInSource("sCn.FreeSQLAdoConnection")
        End Get
    End Property
End Class

''' <summary>The margin-shortfall job's SPAN report query; not in the source.</summary>
Friend NotInheritable Class clsGeneral
    Private Sub New()
    End Sub

    Friend Shared Function executeSqlQuery1(ByVal Query As String) As DataSet
        Throw ApexClass.LogicNotInSource("clsGeneral.executeSqlQuery1")
    End Function
End Class

''' <summary>The exceptions the obligation jobs caught, in the order they were caught.</summary>
Friend Module ErrorLog
    Friend ReadOnly ErrorCollection As New List(Of Exception)
End Module

''' <summary>The obligation jobs' error log file; what it holds and where it goes is not in the source.</summary>
Friend NotInheritable Class Log
    Private Sub New()
    End Sub

    Friend Shared Sub CreateErrorLogTXT()
        Throw ApexClass.LogicNotInSource("Log.CreateErrorLogTXT")
    End Sub
End Class
