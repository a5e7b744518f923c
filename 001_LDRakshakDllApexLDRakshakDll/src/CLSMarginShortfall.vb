''' <summary>
''' Runs a margin-shortfall computation on top of the inherited SPAN logic and returns a DataTable,
''' reporting the outcome through a public message field rather than by throwing. Each public entry
''' point copies its arguments into instance fields, runs the inherited TryImportRecords, requires a
''' non-blank SessionId, and then calls its private calculation routine, which reads those fields
''' back. The calculation fetches a SPAN report, runs a query, and passes the result through a fixed
''' sequence of column-building steps that all write into the shared lastResult table. Errors raised
''' during the calculation are collected in LastError2 and turned into the entry point's message;
''' anything thrown inside an entry point is caught and formatted with the type and method name.
''' </summary>
Public Class clsMarginShortfall
    Inherits SpanCalculate

    ''' <summary>
    ''' Outcome text of the last MarginShortfall call. Every return path hands back lastResult, so
    ''' callers check this field to tell success from failure.
    ''' </summary>
    Public MarginShortfallErrorMessage As String = String.Empty
    ''' <summary>
    ''' Outcome text of the last MarginShortfallPrev call, set on the same paths as
    ''' MarginShortfallErrorMessage.
    ''' </summary>
    Public MarginShortfallPrevErrorMessage As String = String.Empty
    Dim LoginId As String
    Dim Password As String
    Dim DBName As String
    Dim bShowSpan_PremiumValue As String
    Dim bInclMvmNSEF As Boolean
    Dim _TransactionDate As DateTime
    ''' <summary>
    ''' Created once per instance and shared by both entry points and every add step, so columns and
    ''' rows from an earlier call on the same instance are still present in later calls.
    ''' </summary>
    Dim lastResult As New DataTable
    ''' <summary>
    ''' Set only by MarginShortfallPrev and read by CalculateSPAN_RiskPrev, together with
    ''' _TransactionDate.
    ''' </summary>
    Dim _SequenceNo As Integer
    ''' <summary>
    ''' Filled by the calculation routines (cleared at their start, set in their Catch) and then
    ''' merged with SpanErrorMessage by the entry points.
    ''' </summary>
    Dim LastError2 As String = String.Empty
    Dim AnyException As String = String.Empty
    Dim LocalOutPutDirectory As String = String.Empty
    Dim DataString As String
    ''' <summary>The exchange segment the SPAN steps are computed for; no caller sets it.</summary>
    Dim cmbExchangeSegment As String = String.Empty

    ''' <summary>
    ''' The steps must run in this order: store the fields, import, check the session, calculate,
    ''' merge the errors, and add the leading columns. Each failure stops the sequence early and
    ''' returns lastResult in whatever state it has reached.
    ''' </summary>
    Public Function MarginShortfall(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal ShowSpan_PremiumValue As String, ByVal InclMvmNSEF As Boolean, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Try
            Me.LoginId = LoginId
            Me.Password = Password
            ' Takes the fourth semicolon-separated field, so "a;b;c;d;e" gives "d". A string with
            ' fewer than four fields throws IndexOutOfRangeException, which the Catch below turns
            ' into the message.
            Me.DBName = DataString.Split(CType(";", Char))(3)
            Me.DataString = DataString
            Me.LocalOutPutDirectory = LocalOutPutDirectory
            Me.bShowSpan_PremiumValue = ShowSpan_PremiumValue
            Me.bInclMvmNSEF = InclMvmNSEF
            ' The import must succeed before anything else runs. Its failure text comes from the
            ' inherited ErrorMessage through checkLoginsErrorMessage.
            If TryImportRecords(Me.LoginId, Me.Password, DataString, Me.LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                MarginShortfallErrorMessage = checkLoginsErrorMessage
                Return lastResult
            End If
            ' SessionId is inherited and is checked only after the import. A blank or all-space
            ' value stops the run with ExchangeCodeErrorMessage.
            If Trim(SessionId) = "" Then
                MarginShortfallErrorMessage = ExchangeCodeErrorMessage
                Return lastResult
            End If
            ' Reads LoginId, Password, DataString, LocalOutPutDirectory and bInclMvmNSEF from the
            ' fields assigned above, so those assignments must come first.
            CalculateSPAN_Risk()
            ' Combines whatever the calculation left in LastError2 with the inherited
            ' SpanErrorMessage under code ERR120001. Any non-blank result is treated as failure.
            LastError2 = clsErrorMessages.getErrorMessage("ERR120001", LastError2, SpanErrorMessage)
            If Not Trim(LastError2) = "" Then
                MarginShortfallErrorMessage = clsErrorMessages.getErrorMessage("ERR000001", LastError2)
                Return lastResult
            End If
            ' Six Double columns, named by message codes, are added after the calculation, and
            ' each is moved to a fixed ordinal right after it is added. If the add steps had
            ' already created three columns, the table ends with these six at positions 0 to 5 and
            ' those three at 6 to 8.
            lastResult.Columns.Add(clsErrorMessages.getErrorMessage("ACC001151"), GetType(Double))  'ContractIdentifier
            lastResult.Columns(clsErrorMessages.getErrorMessage("ACC001151")).SetOrdinal(0)
            lastResult.Columns.Add(clsErrorMessages.getErrorMessage("ACC000518"), GetType(Double))  'ParticipantCode
            lastResult.Columns(clsErrorMessages.getErrorMessage("ACC000518")).SetOrdinal(1)
            lastResult.Columns.Add(clsErrorMessages.getErrorMessage("ACC001246"), GetType(Double))   'SettlementType
            lastResult.Columns(clsErrorMessages.getErrorMessage("ACC001246")).SetOrdinal(2)
            lastResult.Columns.Add(clsErrorMessages.getErrorMessage("ACC001225"), GetType(Double))  'SettlementNumber
            lastResult.Columns(clsErrorMessages.getErrorMessage("ACC001225")).SetOrdinal(3)
            lastResult.Columns.Add(clsErrorMessages.getErrorMessage("ACC000445"), GetType(Double))  'ExpiryDate
            lastResult.Columns(clsErrorMessages.getErrorMessage("ACC000445")).SetOrdinal(4)
            lastResult.Columns.Add(clsErrorMessages.getErrorMessage("ACC001071"), GetType(Double))  'ExerciesedSettlementQuantity
            lastResult.Columns(clsErrorMessages.getErrorMessage("ACC001071")).SetOrdinal(5)
            AnyException = clsErrorMessages.getErrorMessage("ACC000518")
            If Not Trim(AnyException) = "" Then
                MarginShortfallErrorMessage = clsErrorMessages.getErrorMessage("ERR000001", AnyException)
                Return lastResult
            End If
            MarginShortfallErrorMessage = clsErrorMessages.getErrorMessage("ACC000518")
            Return lastResult

        Catch ex As Exception
            ' The message joins ex.Message, the ACC000617 separator, the runtime type name, "->",
            ' the method name, another separator, and the name from stack frame 0. Both of those
            ' names resolve to MarginShortfall here.
            MarginShortfallErrorMessage = clsErrorMessages.getErrorMessage("ERR000001", ex.Message & clsErrorMessages.getErrorMessage("ACC000617") & Me.GetType().ToString() & "->" & System.Reflection.MethodBase.GetCurrentMethod.Name.ToString & clsErrorMessages.getErrorMessage("ACC000617") & New StackTrace().GetFrame(0).GetMethod().Name)
            Return lastResult
        End Try
    End Function

    ''' <summary>
    ''' Mirrors MarginShortfall but takes a transaction date and sequence number instead of the
    ''' premium and MVM flags, and it adds no leading key columns to the table.
    ''' </summary>
    Public Function MarginShortfallPrev(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As DateTime, ByVal SequenceNo As Integer, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Try
            Me.LoginId = LoginId
            Me.Password = Password
            Me.DBName = DataString.Split(CType(";", Char))(3)
            Me.DataString = DataString
            Me.LocalOutPutDirectory = LocalOutPutDirectory
            Me._TransactionDate = TransactionDate
            ' Both values must be stored before CalculateSPAN_RiskPrev runs, because that routine
            ' passes the fields, not these parameters, to the report step.
            Me._SequenceNo = SequenceNo
            If TryImportRecords(Me.LoginId, Me.Password, DataString, Me.LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                MarginShortfallPrevErrorMessage = checkLoginsErrorMessage
                Return lastResult
            End If
            If Trim(SessionId) = "" Then
                MarginShortfallPrevErrorMessage = ExchangeCodeErrorMessage
                Return lastResult
            End If
            ' Runs only the four Prev add steps, with no segment check.
            CalculateSPAN_RiskPrev()
            LastError2 = clsErrorMessages.getErrorMessage("ERR120001", LastError2, SpanErrorMessage)
            If Not Trim(LastError2) = "" Then
                MarginShortfallPrevErrorMessage = clsErrorMessages.getErrorMessage("ERR000001", LastError2)
                Return lastResult
            End If
            AnyException = clsErrorMessages.getErrorMessage("ACC000518")
            If Not Trim(AnyException) = "" Then
                MarginShortfallPrevErrorMessage = clsErrorMessages.getErrorMessage("ERR000001", AnyException)
                Return lastResult
            End If
            MarginShortfallPrevErrorMessage = clsErrorMessages.getErrorMessage("ACC000518")
            Return lastResult
        Catch ex As Exception
            MarginShortfallPrevErrorMessage = clsErrorMessages.getErrorMessage("ERR000001", ex.Message & clsErrorMessages.getErrorMessage("ACC000617") & Me.GetType().ToString() & "->" & System.Reflection.MethodBase.GetCurrentMethod.Name.ToString & clsErrorMessages.getErrorMessage("ACC000617") & New StackTrace().GetFrame(0).GetMethod().Name)
            Return lastResult
        End Try
    End Function

    ''' <summary>
    ''' Decides from the segment checks whether to run the full chain of add steps or only the total
    ''' step. Every step writes into lastResult and, where passed, into AnyException.
    ''' </summary>
    Private Sub CalculateSPAN_Risk()
        Dim dbtime As Boolean
        Dim isExchMemReg As Boolean
        Dim isExchange As Boolean
        Dim bIscommodities As Boolean
        Dim bIscurrency As Boolean
        Dim SpanReportComplete As String = String.Empty
        ' This line and the three segment checks below run before the Try, so an exception raised
        ' here reaches the Catch in MarginShortfall instead of being stored in LastError2.
        Dim dtTable As DataTable = sCn.FreeSQLAdoConnection
        Dim FindExchFromSPANData As String = cmbExchangeSegment
        Dim bFindFNOSeg As Boolean = FindExchangeSegmentIsFNO(FindExchFromSPANData)
        Dim bIsExchMemberRegID As Boolean = FindExchangeSegmentIsExchMemberRegID(FindExchFromSPANData)
        Dim bIsExchClearingMemberRegID As Boolean = FindExchangeSegmentIsExchClearingMemberRegID(FindExchFromSPANData)
        Dim InclMvmNSEF As Boolean = bInclMvmNSEF
        ' Cleared so that a message from a previous run on this instance is not mistaken for a new
        ' failure.
        LastError2 = ""
        Try
            Dim SpanReport = Me.getSpanReportComplete(LoginId, Password, DataString, LocalOutPutDirectory, LastError2, SessionId, dbtime, isExchMemReg, isExchange, bIscommodities, bIscurrency)

            ' The query result is passed to every add step, together with dtTable, as their data
            ' source.
            Dim dsDtime = clsGeneral.executeSqlQuery1(SpanReportComplete)
            With dsDtime
                ' For the FNO segment, the component steps run first and the net surplus/deficit
                ' steps run last, so the totals follow the columns they come after. Any other
                ' segment gets only the total step, called without dsDtime.
                If bFindFNOSeg = True Then
                    addDailyMTMSettlementValue(lastResult, dsDtime, dtTable)
                    addMarkToMargin(lastResult, dsDtime, dtTable)
                    addPhysicalSettlementDeliveries(lastResult, dsDtime, dtTable, AnyException)
                    addPhysicalSettlementDeliveriesFuturesFinalFuturesSettlementObligation(lastResult, dsDtime, dtTable, AnyException)

                    addSellValueFromExercisedAssigned(lastResult, dsDtime, dtTable, AnyException, bInclMvmNSEF)
                    addOtherCharges(lastResult, dsDtime, dtTable, AnyException, bInclMvmNSEF)
                    addSpanMarginShortFall(lastResult, dsDtime, dtTable, AnyException)
                    addAdditionalMarginShortfallDueToExercise(lastResult, dsDtime, dtTable, AnyException)
                    addInitialMargin(lastResult, dsDtime, dtTable)
                    addExposureMarginRate(lastResult, dsDtime, dtTable)
                    addMarginScripWise(lastResult, dsDtime, dtTable)
                    addInsuranceCover(lastResult, dsDtime, dtTable)
                    addCashReq(lastResult, dsDtime, dtTable)
                    addSharesReq(lastResult, dsDtime, dtTable)
                    addTNCapital(lastResult, dsDtime, dtTable)
                    addTNSecurity(lastResult, dsDtime, dtTable)
                    addTCashDeposit(lastResult, dsDtime, dtTable)

                    ' From this step on, the MVM flag is passed as the local copy InclMvmNSEF,
                    ' while earlier steps receive the field bInclMvmNSEF. Both hold the same
                    ' value.
                    addScripWiseCollateralReceived(lastResult, dsDtime, dtTable, InclMvmNSEF)
                    addDailyMTMSettlementAmount(lastResult, dsDtime, dtTable, AnyException, InclMvmNSEF)
                    addTCashDepositNSE(lastResult, dsDtime, dtTable, AnyException)
                    addNetAdditionalMarginDueToExercise(lastResult, dsDtime, dtTable, AnyException)
                    addNetSurplusDeficit(lastResult, dsDtime, dtTable, AnyException, InclMvmNSEF)
                    addNetSurplusDeficitComputeNet(lastResult, dsDtime, dtTable)
                    addTIENetSurplusDeficit(lastResult, dsDtime, dtTable, AnyException, InclMvmNSEF)
                    addNetSurplusDeficitTotal(lastResult, dsDtime, AnyException, InclMvmNSEF)
                Else
                    addNetSurplusDeficitTotal(lastResult, AnyException, InclMvmNSEF)
                End If
            End With
        Catch ex As Exception
            ' A failure in any step skips all later steps. The text then goes through ERR120001
            ' and ERR000001 again in the entry point, so it is wrapped twice by the time it
            ' reaches the message field.
            LastError2 = clsErrorMessages.getErrorMessage("ERR000001", New String() {ex.Message, CStr(Erl())})
        End Try
    End Sub

    ''' <summary>
    ''' Runs the shorter previous-period chain. It uses _TransactionDate and _SequenceNo set by
    ''' MarginShortfallPrev, and passes DataString to the report step twice.
    ''' </summary>
    Private Sub CalculateSPAN_RiskPrev()
        Dim dbtime As Boolean
        Dim isExchMemReg As Boolean
        Dim isExchange As Boolean
        Dim bIscommodities As Boolean
        Dim bIscurrency As Boolean
        Dim SpanReportComplete As String = String.Empty
        ' Evaluated before the Try, so an exception here propagates to the Catch in
        ' MarginShortfallPrev.
        Dim dt As DataTable = sCn.FreeSQLAdoConnection

        LastError2 = ""
        Try
            Dim SpanReport = getSpanReportCompletePrev(LoginId, Password, DataString, LocalOutPutDirectory, LastError2, SessionId, dbtime, isExchMemReg, isExchange, DataString, _TransactionDate, _SequenceNo, bIscommodities, bIscurrency)

            Dim dsDtime = clsGeneral.executeSqlQuery1(SpanReportComplete)
            With dsDtime

                ' These four steps run in a fixed order, and the first one to throw stops the
                ' rest.
                addDailyMTMSettlementValuePrev(lastResult, dsDtime, dt)
                addMarkToMarginPrev(lastResult, dsDtime, dt)
                addPhysicalSettlementDeliveriesPrev(lastResult, dsDtime, dt, AnyException)
                addPhysicalSettlementDeliveriesFuturesFinalFuturesSettlementObligationPrev(lastResult, dsDtime, dt, AnyException)

            End With
        Catch ex As Exception
            LastError2 = clsErrorMessages.getErrorMessage("ERR000001", New String() {ex.Message, CStr(Erl())})
        End Try
    End Sub

    ''' <summary>The message the import step left (its ErrorMessage).</summary>
    Private ReadOnly Property checkLoginsErrorMessage As String
        Get
            Return ErrorMessage
        End Get
    End Property

    ' The shortfall steps below (the segment checks, the SPAN report, its query and the column
    ' builders) are not in the source, so each throws saying so; CalculateSPAN_Risk and
    ' CalculateSPAN_RiskPrev turn that into LastError2 or the job's message.

    Private Function FindExchangeSegmentIsFNO(ByVal Segment As String) As Boolean
        ' Called before the Try in CalculateSPAN_Risk, so the exception built by LogicNotInSource
        ' propagates out to MarginShortfall's Catch and becomes MarginShortfallErrorMessage
        ' directly.
        Throw LogicNotInSource("clsMarginShortfall.FindExchangeSegmentIsFNO")
    End Function

    Private Function FindExchangeSegmentIsExchMemberRegID(ByVal Segment As String) As Boolean
        Throw LogicNotInSource("clsMarginShortfall.FindExchangeSegmentIsExchMemberRegID")
    End Function

    Private Function FindExchangeSegmentIsExchClearingMemberRegID(ByVal Segment As String) As Boolean
        Throw LogicNotInSource("clsMarginShortfall.FindExchangeSegmentIsExchClearingMemberRegID")
    End Function

    ''' <summary>
    ''' Called inside the Try in CalculateSPAN_Risk, so its exception ends up in LastError2. No add
    ''' step after it runs.
    ''' </summary>
    Private Function getSpanReportComplete(ByVal ParamArray args As Object()) As String
        Throw LogicNotInSource("clsMarginShortfall.getSpanReportComplete")
    End Function

    Private Function getSpanReportCompletePrev(ByVal ParamArray args As Object()) As String
        Throw LogicNotInSource("clsMarginShortfall.getSpanReportCompletePrev")
    End Function

    ''' <summary>
    ''' Each add step takes lastResult as its first argument through the ParamArray, so all of them
    ''' share the one table.
    ''' </summary>
    Private Sub addDailyMTMSettlementValue(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addDailyMTMSettlementValue")
    End Sub

    Private Sub addMarkToMargin(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addMarkToMargin")
    End Sub

    Private Sub addPhysicalSettlementDeliveries(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addPhysicalSettlementDeliveries")
    End Sub

    Private Sub addPhysicalSettlementDeliveriesFuturesFinalFuturesSettlementObligation(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addPhysicalSettlementDeliveriesFuturesFinalFuturesSettlementObligation")
    End Sub

    Private Sub addSellValueFromExercisedAssigned(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addSellValueFromExercisedAssigned")
    End Sub

    Private Sub addOtherCharges(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addOtherCharges")
    End Sub

    Private Sub addSpanMarginShortFall(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addSpanMarginShortFall")
    End Sub

    Private Sub addAdditionalMarginShortfallDueToExercise(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addAdditionalMarginShortfallDueToExercise")
    End Sub

    Private Sub addInitialMargin(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addInitialMargin")
    End Sub

    Private Sub addExposureMarginRate(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addExposureMarginRate")
    End Sub

    Private Sub addMarginScripWise(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addMarginScripWise")
    End Sub

    Private Sub addInsuranceCover(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addInsuranceCover")
    End Sub

    Private Sub addCashReq(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addCashReq")
    End Sub

    Private Sub addSharesReq(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addSharesReq")
    End Sub

    Private Sub addTNCapital(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addTNCapital")
    End Sub

    Private Sub addTNSecurity(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addTNSecurity")
    End Sub

    Private Sub addTCashDeposit(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addTCashDeposit")
    End Sub

    Private Sub addScripWiseCollateralReceived(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addScripWiseCollateralReceived")
    End Sub

    Private Sub addDailyMTMSettlementAmount(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addDailyMTMSettlementAmount")
    End Sub

    Private Sub addTCashDepositNSE(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addTCashDepositNSE")
    End Sub

    Private Sub addNetAdditionalMarginDueToExercise(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addNetAdditionalMarginDueToExercise")
    End Sub

    Private Sub addNetSurplusDeficit(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addNetSurplusDeficit")
    End Sub

    Private Sub addNetSurplusDeficitComputeNet(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addNetSurplusDeficitComputeNet")
    End Sub

    Private Sub addTIENetSurplusDeficit(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addTIENetSurplusDeficit")
    End Sub

    ''' <summary>
    ''' Reached with four arguments in the FNO branch and three otherwise. The ParamArray accepts
    ''' both forms.
    ''' </summary>
    Private Sub addNetSurplusDeficitTotal(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addNetSurplusDeficitTotal")
    End Sub

    ''' <summary>
    ''' Used only by CalculateSPAN_RiskPrev, and in the same position that
    ''' addDailyMTMSettlementValue holds in the full chain.
    ''' </summary>
    Private Sub addDailyMTMSettlementValuePrev(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addDailyMTMSettlementValuePrev")
    End Sub

    Private Sub addMarkToMarginPrev(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addMarkToMarginPrev")
    End Sub

    Private Sub addPhysicalSettlementDeliveriesPrev(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addPhysicalSettlementDeliveriesPrev")
    End Sub

    Private Sub addPhysicalSettlementDeliveriesFuturesFinalFuturesSettlementObligationPrev(ByVal ParamArray args As Object())
        Throw LogicNotInSource("clsMarginShortfall.addPhysicalSettlementDeliveriesFuturesFinalFuturesSettlementObligationPrev")
    End Sub

End Class
