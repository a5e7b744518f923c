Imports System.Data.Odbc
Imports System.Data.DataView
Imports System.Data.OleDb
Public NotInheritable Class ClsCapitalMTMRisk
    Inherits SpanCalculate
    ''' <summary>
    ''' Carries the failure text after a call returns Nothing, prefixed with a "Risk :" code or
    ''' "ERROR:"; ReturnDataTable is also handed this field, and its text is checked afterwards for
    ''' a leading "ERROR".
    ''' </summary>
    Public CapitalMTMRiskErrorMessage As String = String.Empty
    Private LoginId As String
    Private Password As String
    Private SecDataString As String
    Private CalledFrom As String
    Private ReportDate As Date
    Private CalculateSpan As Boolean
    Private dsCapitalMTMRisk As New DataSet
    ''' <summary>
    ''' Starts as an empty table; ProcessDataForCapitalMTMRisk replaces it only on success, and
    ''' CapitalMTMRisk returns whatever it holds.
    ''' </summary>
    Private lastResult As New DataTable
    Private LocalOutPutDir As String

    Public Function CapitalMTMRisk(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Try
            Me.LoginId = LoginId
            Me.Password = Password
            ' Strips outer semicolons, drops the first remaining character and upper-cases the
            ' rest, e.g. ";xAbc;" gives "ABC"; an empty remainder makes Substring throw, which the
            ' Catch turns into Nothing.
            Me.SecDataString = UCase(DataString.Trim(";"c).Substring(1))
            LocalOutPutDir = LocalOutPutDirectory
            Me.CalledFrom = CalledFrom
            If Me.CalledFrom = "ManuallyAdded" Then
                Me.CalledFrom = "Normal"
            End If

            ' The import receives the untrimmed DataString, while only the SQL query uses the
            ' trimmed SecDataString.
            If TryImportRecords(Me.LoginId, Me.Password, DataString, LocalOutPutDir, Me.CalledFrom, BranchCode, ComputerName) = False Then
                CapitalMTMRiskErrorMessage = "Risk : 684 - " & Me.CapitalMTMRiskErrorMessage
                CapitalMTMRisk = Nothing
                Exit Function
            End If

            Call ProcessDataForCapitalMTMRisk()

            ' This tests the parameter, not Me.CalledFrom, so a "ManuallyAdded" caller keeps the
            ' column name "MTMPNL".
            If CalledFrom <> "ManuallyAdded" Then
                lastResult.Columns("MTMPNL").ColumnName = "MTM PNL"
            End If
            CapitalMTMRisk = lastResult
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace(ex, True)
            ' The last frame of the exception's trace belongs to this method; the line is 0 when
            ' no debug symbols are present.
            Dim LineNumber As Integer = st.GetFrame(st.FrameCount - 1).GetFileLineNumber
            CapitalMTMRiskErrorMessage = "ERROR:" & " CapitalMTMRisk" & vbNewLine & ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & LineNumber
            CapitalMTMRisk = Nothing
            Exit Function
        End Try
    End Function

#Region "Process Apex Data For Capital MTMRisk"

    Private Sub ProcessDataForCapitalMTMRisk()
        Dim _SQL As String = String.Empty
        Dim dtCapitalMTMRisk As DataTable
        Try
            _SQL = ""
            _SQL = _SQL + " Select From ((CyveTec.LOANHIS LH) left join AlreVel.TblCmClientMaster CC ON LH.BRANCH_CD=CC.CLIENTCODE) "
            _SQL = _SQL + " Inner Join (Select BRANCH_CD, SUBBROKER, CL_CODE, EXCHANGE, SEGMENT, SUM(CASE (TRDFLAG) WHEN 'P' THEN SINGLECONTADATE ELSE SINGLECONTADATE * (-1) END) AS MTMPNL,"
            _SQL = _SQL + " SUM(CASE (TRDFLAG) WHEN 'P' THEN MARKETRATE ELSE MARKETRATE * (-1) END) AS MTMPNL1, SUM (CASE (TRDFLAG) WHEN 'P' THEN MARKETRATE ELSE MARKETRATE * (-1) END) AS NETPOSITION "
            _SQL = _SQL + " From CYVETEC.LNSUM_DATA Where Branch_cd='BROKING' "
            _SQL = _SQL + " Group By BRANCH_CD, SUBBROKER, CL_CODE, EXCHANGE, SEGMENT ) TRD"
            _SQL = _SQL + " ON TRD.CL_CODE=LH.AC_CODE "
            _SQL = _SQL + " Group By TRD.BRANCH_CD = LH.BRANCH_CD "" TRD.SUBBROKER, "" TRD.CL_CODE = LH.AC_CODE, TRD.EXCHANGE, TRD.SEGMENT "
            ' ServerAddress comes from SpanCalculate and is appended with single quotes doubled.
            If String.IsNullOrEmpty(ServerAddress.Trim()) = False Then
                _SQL = _SQL + ServerAddress.Replace("'", "''")
            End If

            dtCapitalMTMRisk = New DataTable

            dtCapitalMTMRisk = ReturnDataTable(_SQL, LoginId, Password, SecDataString, CapitalMTMRiskErrorMessage)

            If Left(CapitalMTMRiskErrorMessage, 5) = "ERROR" Then

                ' Substring(6) drops "ERROR" plus the next character before adding the code.
                CapitalMTMRiskErrorMessage = "Risk : 679 " & CapitalMTMRiskErrorMessage.Substring(6)

                ' Leaving here keeps lastResult's earlier table, which CapitalMTMRisk still goes
                ' on to return.
                Exit Sub
            End If

            lastResult = dtCapitalMTMRisk

        Catch ex As Exception
            ' The exception becomes message text only; CapitalMTMRisk continues with lastResult
            ' unchanged.
            CapitalMTMRiskErrorMessage = "Risk : 684 " & ex.ToString()
            Exit Sub
        Finally
        End Try

    End Sub
#End Region
End Class
