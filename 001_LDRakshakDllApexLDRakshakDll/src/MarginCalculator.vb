' Builds a margin table for a client by first importing records through the inherited
' TryImportRecords and then running the inherited SPAN calculation on a worker thread.
' GetMarginTable copies its inputs into the fields, packs the calculation request into one
' delimited string and polls the worker once a second. Errors from the base class arrive through
' SpanErrorMessage and are copied into MarginCalculatorErrorMessage whenever Nothing is returned.
' Only after the worker ends without an error is the MarginAmount table read from the account
' statement.
Imports System.Reflection
Imports System.Threading

Public NotInheritable Class MarginCalculator
    Inherits SpanCalculate

    Public MarginCalculatorErrorMessage As String = String.Empty

    Dim LoginId03 As String
    Dim Password03 As String
    Dim DataFilesPathFromDataString03 As String
    Dim TransactionDate03 As Date
    Dim CalledFromFolder03 As Boolean
    Dim lastResult As New DataTable
    Dim LocalOutPutDirectory03 As String
    Dim CalledFrom03 As String

    Public Function GetMarginTable(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, _
                                   ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledType As String, _
                                   ByVal CalledFrom As String, ByVal BranchCode As String, _
                                   ByVal Query As String, ByVal ClientCode As String, ByVal Exchange As String, ByVal ComputerName As String) As DataTable

        Try
            LoginId03 = LoginId
            Password03 = Password
            ' Only the data files path is taken out of DataString here, while the whole DataString
            ' still goes to TryImportRecords.
            DataFilesPathFromDataString03 = NseConstants.GetValueFromDataString(DataString, NseConstants.DataFilesPath)
            TransactionDate03 = TransactionDate
            LocalOutPutDirectory03 = LocalOutPutDirectory
            CalledFrom03 = CalledFrom
            ' True only when CalledFrom equals "FromFolder".
            CalledFromFolder03 = CalledFrom = "FromFolder"

            ' TryImportRecords returning False is treated as failure: the error text is copied and
            ' Nothing is returned before any calculation starts.
            If TryImportRecords(LoginId03, Password03, DataString, LocalOutPutDirectory03, CalledFrom03, BranchCode, ComputerName) = False Then
                MarginCalculatorErrorMessage = SpanErrorMessage
                Return Nothing
            Else
                Dim ParameterString03 As String = String.Empty
                ' Nine fields joined by Chr(6) and closed by Chr(5), in this fixed order: login,
                ' password, data path, date, client, the literal "TradeExecuted", exchange, called
                ' type, query.
                ParameterString03 = LoginId03 & Chr(6) & Password03 & Chr(6) & DataFilesPathFromDataString03 & Chr(6) & TransactionDate03 & Chr(6) &
                    ClientCode & Chr(6) & "TradeExecuted" & Chr(6) & Exchange & Chr(6) & CalledType & Chr(6) & Query & Chr(5)
                Dim QueueThread2 As Thread = New Thread(AddressOf CalculateSpan)
                QueueThread2.Name = "CalculateSpan"
                QueueThread2.Start(ParameterString03)
                ' Waits while the worker is running or sleeping, and leaves early as soon as an
                ' error text appears. A four-second calculation is checked about four times.
                While (QueueThread2.ThreadState = Threading.ThreadState.Running Or QueueThread2.ThreadState = Threading.ThreadState.WaitSleepJoin)
                    ' Parsed as (SpanErrorMessage = "") = False, so it means the message is not
                    ' empty.
                    If SpanErrorMessage = "" = False Then Exit While
                    Threading.Thread.Sleep(1000)
                End While
                ' Reached both after a normal finish and after an early exit on error.
                QueueThread2.Abort()
                If SpanErrorMessage = "" = False Then
                    MarginCalculatorErrorMessage = SpanErrorMessage
                    Return Nothing
                End If

                ' On the success path the message is left holding this bare prefix, not an empty
                ' string.
                MarginCalculatorErrorMessage = Constants.CrLf1Tab & "Exception: "
                Dim DS1 As DataSet = PositionAccountStatement(False, False, True)
                lastResult = DS1.Tables("MarginAmount")
                Return lastResult
            End If
        Catch ex As Exception
            Dim st As New StackTrace(ex, True)
            ' Uses the second-to-last stack frame, or frame 0 when there are fewer than two. For
            ' example, three frames gives frame 1.
            Dim LineNumber As Integer = st.GetFrame(Math.Max(st.FrameCount - 2, 0)).GetFileLineNumber()
            MarginCalculatorErrorMessage = Constants.CrLf1Tab & "Exception: " & Constants.CrLf2Tab & ex.Message & " at : " & MethodBase.GetCurrentMethod().Name & " line : " & LineNumber
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Thread body: runs the SPAN calculation for the Chr(6)-separated request built in
    ''' GetMarginTable. Its failures land in SpanErrorMessage.
    ''' </summary>
    Private Sub CalculateSpan(ByVal ParameterString As Object)
        ' Thread.Start passes the request as Object, so it is converted back to a String here.
        SPAN_Calculation(CStr(ParameterString))
    End Sub

    ''' <summary>The account statement tables (MarginAmount among them); how they are built is not in the source.</summary>
    Private Function PositionAccountStatement(ByVal First As Boolean, ByVal Second As Boolean, ByVal Third As Boolean) As DataSet
        Throw LogicNotInSource("MarginCalculator.PositionAccountStatement")
    End Function

End Class
