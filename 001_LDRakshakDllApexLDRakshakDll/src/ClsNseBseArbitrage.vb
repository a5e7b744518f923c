''' <summary>
''' Runs an NSE/BSE arbitrage trade lookup and returns the result as a DataTable. NseBseArbiTrage
''' stores the caller's login, password, the thirtieth ';'-separated field of the data string, the
''' trade date and the output directory in fields, then calls TryImportRecords. It then builds SQL
''' over v_SMKPP_TRADE and hands it to DeliverableQuery. Every failure, including exceptions, is
''' reported through NseBseArbitrageErrorMessage and a return of Nothing rather than by throwing.
''' Each call overwrites the stored fields and lastResult.
''' </summary>
Public NotInheritable Class ClsNseBseArbitrage
    Inherits ApexClass
#Region "Variable"

    'Arbitrage variable
    Public NseBseArbitrageErrorMessage As String = String.Empty
    Private UserName As String
    Private UserPassword As String
    Private SmkppDataStr As String
    Private TransactionDateTime As Date

    ''' <summary>
    ''' Holds the table from the latest DeliverableQuery call and is replaced on every call that
    ''' reaches the query.
    ''' </summary>
    Private lastResult As New DataTable
    Private LocalOutputDirectory As String

#End Region


    'NSE/BSE Arbitrage
    Public Function NseBseArbiTrage(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Try
            UserName = LoginId
            UserPassword = Password
            ' Index 29 needs at least 30 fields: "a;b" splits into only 2, so this line throws and
            ' the Catch returns Nothing with an error message.
            SmkppDataStr = DataString.Split(Convert.ToChar(";"))(29)
            TransactionDateTime = TransactionDate
            LocalOutputDirectory = LocalOutPutDirectory

            Dim query As String = String.Empty


            ' The import has to succeed before any query runs; on failure the inherited
            ' ErrorMessage is copied out.
            If Not TryImportRecords(UserName, UserPassword, DataString, LocalOutputDirectory, CalledFrom, BranchCode, ComputerName) Then
                NseBseArbitrageErrorMessage = Me.ErrorMessage
                Return Nothing
            End If

            query = ""
            ' The outer query returns every column of the MemberSerialNo 2706 trades whose
            ' Transaction_Id is produced by the Nse-Final join built below.
            query += "select C.* from v_SMKPP_TRADE C(Nolock) WHere C.MemberSerialNo = 2706 and Transaction_Id In "
            query += "		( "
            query += "			select Transaction_Id from "
            query += "			( "
            query += "				Select "
            query += "					LI.Name, "
            query += "					LI.SettlInstMode, "
            query += "					LI.secondaryClientId, "
            query += "					LI.Symbol, "
            query += "					LI.exchangeInstrumentID, "
            query += "					LI.Transaction_Id "
            query += "				From "
            query += "					v_SMKPP_TRADE LI (Nolock) "
            query += "				Where "
            query += "					LI.Vansh = 12766 And "
            ' The Date is turned into text by implicit conversion, so the format of the date
            ' literal follows the current culture's date format.
            query += "					LI.tradeDate = '" & TransactionDateTime
            query += "' "
            ' A blank or whitespace-only ServerAddress adds no filter; otherwise it is used as the
            ' table whose ClientCode column limits LI.Name.
            If Not String.IsNullOrEmpty(ServerAddress.Trim()) Then
                query += "					And LI.Name In "
                query += "					( "
                query += "						Select ClientCode From " & ServerAddress
                query += "					) "
            End If
            ' ClientId and AccessToken are used as SQL text, with placeholders swapped for column
            ' names; they are appended even when they contain no placeholder.
            query += " " & ClientId.Replace("{ClientCode}", "LI.Name")
            query += " " & AccessToken.Replace("{BranchCode}", "LI.SettlInstMode")
            query += "				Group By "
            query += "					LI.Transaction_Id, LI.exchangeInstrumentID, LI.Name, LI.SettlInstMode, LI.secondaryClientId, LI.Symbol "
            query += "			)Nse "
            query += "			Inner JOIN "
            query += "			( "
            query += "				Select "
            query += "					LI.Name As SmkppClientCode, "
            query += "					LI.SettlInstMode As FromNseRmsCode, "
            query += "					LI.secondaryClientId As RmsExchangeId, "
            query += "					LI.Transaction_Id As TransactionIdBse1, "
            query += "					LI.exchangeInstrumentID As BseUniqueCode, "
            query += "					BE.exchangeInstrumentID As TransactionIdBse2 "
            query += "				From "
            query += "					v_SMKPP_TRADE LI (Nolock) "
            query += "					Inner Join "
            query += "					v_SMKPP_TRADE BE  (Nolock) "
            ' Each LI trade is paired with BE trades that share its date, symbol, time and price.
            ' No condition excludes the row itself, so every trade matches at least itself.
            query += "						On BE.tradeDate = LI.tradeDate "
            query += "						And BE.symbol = LI.symbol "
            query += "						And BE.tradeTime = LI.tradeTime "
            query += "						And BE.tradePrice = LI.tradePrice "
            query += "				Where "
            query += "					LI.Vansh = 12766 And "
            ' This repeats the same date and client filters so that both sides of the join cover
            ' the same trades.
            query += "					LI.tradeDate = '" & TransactionDateTime
            query += "' "
            If Not String.IsNullOrEmpty(ServerAddress.Trim()) Then
                query += "					And LI.Name In "
                query += "					( "
                query += "						Select ClientCode From " & ServerAddress
                query += "					) "
            End If
            query += " " & ClientId.Replace("{ClientCode}", "LI.Name")
            query += " " & AccessToken.Replace("{BranchCode}", "LI.SettlInstMode")
            query += "				Group By "
            query += "					LI.Transaction_Id, LI.exchangeInstrumentID, LI.Name, LI.SettlInstMode, LI.secondaryClientId, LI.Symbol, LI.Name, LI.SettlInstMode, LI.secondaryClientId, LI.Transaction_Id, LI.exchangeInstrumentID, BE.exchangeInstrumentID "
            query += "			) Final "
            query += "				On Nse.Transaction_Id = Final.TransactionIdBse1 "
            query += "		) "

            Dim ErrorMessage As String = String.Empty

            ' A non-empty ErrorMessage after this call is treated as failure, whatever table comes
            ' back.
            lastResult = DeliverableQuery(query, UserName, UserPassword, SmkppDataStr, ErrorMessage)

            'If unable  to run query from the API functions
            If (ErrorMessage <> "") Then
                NseBseArbitrageErrorMessage = ErrorMessage
                Return Nothing
            Else
                ' On success the error field is set to Constants.NothingString, so a message from
                ' an earlier call does not linger.
                NseBseArbitrageErrorMessage = Constants.NothingString
                Return lastResult
            End If

        Catch ex As Exception
            Dim trace As New StackTrace(ex, True)
            ' The last frame of an exception's trace is this method, so the reported line lies in
            ' NseBseArbiTrage; it reads 0 without debug symbols.
            Dim lineNumber As Integer = trace.GetFrame(trace.FrameCount - 1).GetFileLineNumber()
            NseBseArbitrageErrorMessage = String.Format("NSE/BSE Arbitrage - Error - {0}{1}{2} - Line {3}", ex.Message, " - ", Reflection.MethodBase.GetCurrentMethod().Name, lineNumber)
            Return Nothing
        End Try

    End Function
End Class
