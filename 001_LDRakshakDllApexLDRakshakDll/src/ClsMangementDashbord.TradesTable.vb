Imports System.Data.SqlClient

Partial Public NotInheritable Class ClsMangementDashbord

    Inherits SpanCalculate

    ''' <summary>
    ''' Runs one SQL Server query through a SqlDataAdapter and returns the filled table. A failure
    ''' is recorded in InternalTradesErrorMessage, and the caller still gets the same table object,
    ''' never Nothing from the Catch path.
    ''' </summary>
    Private Function BuildTradesTable() As DataTable

        Dim DailyStrTkt As String = String.Empty

        ' The Date value is copied from _lastRunTime once, so every place below that inserts it
        ' uses the same value even if the field changes while the query is being built.
        Dim StartingDate As Date = _lastRunTime

        ' Created before the Try so the Catch can return it. Whatever Fill added before a failure
        ' stays in it.
        Dim objLoadStruct As New DataTable

        Try
            DailyStrTkt = ""

            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""

            ' DISTINCT applies to the whole selected row. DATEADD reports each ticket date as the
            ' following day.
            DailyStrTkt = DailyStrTkt & $"SELECT  DISTINCT DATEADD(DAY,1,DLYTRD_TKT_DTE)DLYTRD_TKT_DTE,mastertbl.DLYTRD_BRDR_NME,mastertbl.DLYTRD_INSTRMNT_SRS,mastertbl.DLYTRD_INSTRMNT_NME,mastertbl.DLYTRD_OPT_TYP,mastertbl.DLYTRD_STRK_PRCE,mastertbl.Committed_Margin,mastertbl.cisnumber,"

            ' Casting to decimal(18,0) rounds to whole numbers, so 12.6 comes back as 13.
            DailyStrTkt = DailyStrTkt & $" CAST(RightVOl.Right_OI As decimal(18,0)) as [Max_Put_OI],CAST(RightVOl.Right_CALLVol As decimal(18,0)) as [Max_CALL_VOL],CAST(LeftVOl.Left_CALLVol As decimal(18,0)) as [Max_CALL_OI],CAST(LeftVOl.Left_PUTVol As decimal(18,0)) as [Max_PUT_VOL],   "
            ' Each Right/Left difference is selected in both directions. With Right_PUTVol 150 and
            ' Left_PUTVol 100, Put_OI is 50 and PUT_VOLUME is -50.
            DailyStrTkt = DailyStrTkt & " CAST(RightVOl.Right_PUTVol - LeftVOl.Left_PUTVol As decimal(18,0)) as [Put_OI] , CAST(LeftVOl.Left_PUTVol - RightVOl.Right_PUTVol As decimal(18,0)) as [PUT_VOLUME] "
            DailyStrTkt = DailyStrTkt & " ,CAST(LeftVOl.Left_PE_Premium - RightVOl.Right_PE_Premium As decimal(18,0)) as [Left_PE_Premium_Volume] , CAST(RightVOl.Right_PE_Premium - LeftVOl.Left_PE_Premium As decimal(18,0)) as [Right_PE_Premium_volume]"
            DailyStrTkt = DailyStrTkt & $",CAST(RightVOl.Right_CALLVol - LeftVOl.Left_CALLVol As decimal(18,0)) as [Call_OI] , CAST(LeftVOl.left_CALLVol - RightVOl.Right_CALLVol As decimal(18,0)) as [CALL_VOLUME]"
            DailyStrTkt = DailyStrTkt & " ,CAST(LeftVOl.Left_CE_Premium - RightVOl.Right_CE_Premium As decimal(18,0)) as [Left_CE_Premium_Volume] , CAST(RightVOl.Right_CE_Premium - LeftVOl.Left_CE_Premium As decimal(18,0)) as [Right_CE_Premium_volume]"

            DailyStrTkt = DailyStrTkt & ""

            ' CALL_VOLUME already appeared above with this same expression and appears again
            ' further down. Fill gives the repeats numbered column names such as CALL_VOLUME1, so
            ' reading the column by its plain name gets the first one.
            DailyStrTkt = DailyStrTkt & $",CAST((LeftVOl.Left_CALLVol - RightVOl.Right_CALLVol) As Decimal(18,0)) as [CALL_VOLUME] "
            DailyStrTkt = DailyStrTkt & $",CAST((RightVOl.Right_CE_Premium - LeftVOl.Left_CE_Premium) As Decimal(18,0)) as [RIGHT_CE_PREMIUM_VOLUME] "
            DailyStrTkt = DailyStrTkt & $", MasterTbl.Committed_Margin, MasterTbl.CISNumber , "

            ' From here the raw Right and Left values are selected side by side as pairs, with no
            ' differences taken.
            DailyStrTkt = DailyStrTkt & $"CAST(RightVOl.Right_PE_OI As decimal(18,0)) AS [Right_PUT_OI] , CAST(LeftVOl.Left_PE_OI As decimal(18,0)) AS [Left_PUT_OI]"
            DailyStrTkt = DailyStrTkt & $",CAST(RightVOl.Right_CE_OI As decimal(18,0)) AS [Right_CALL_OI] , CAST(LeftVOl.Left_CE_OI As decimal(18,0)) AS [Left_CALL_OI]"
            DailyStrTkt = DailyStrTkt & $",CAST(RightVOl.Right_PE_StrikeP As decimal(18,0)) AS [Right_PUT_StrikeP] , CAST(LeftVOl.Left_PE_StrikeP As decimal(18,0)) AS [Left_PUT_StrikeP]"
            DailyStrTkt = DailyStrTkt & " ,CAST(LeftVOl.Left_CE_Premium - RightVOl.Right_CE_Premium As decimal(18,0)) as [Left_CE_Premium_Volume] , CAST(RightVOl.Right_CE_Premium - LeftVOl.Left_CE_Premium As decimal(18,0)) as [Right_CE_Premium_volume]"
            DailyStrTkt = DailyStrTkt & $",CAST(RightVOl.Right_CE_StrikeP As decimal(18,0)) AS [Right_CALL_StrikeP] , CAST(LeftVOl.Left_CE_StrikeP As decimal(18,0)) AS [Left_CALL_StrikeP] , "
            DailyStrTkt = DailyStrTkt & $"CAST((LeftVOl.Left_CALLVol - RightVOl.Right_CALLVol) As Decimal(18,0)) as [CALL_VOLUME] , "

            DailyStrTkt = DailyStrTkt & $" CAST(RightVOl.Right_PE_Premium As decimal(18,0)) AS [Right_PUT_Premium] , CAST(LeftVOl.Left_PE_Premium As decimal(18,0)) AS [Left_PUT_Premium]"
            DailyStrTkt = DailyStrTkt & $",CAST(RightVOl.Right_CE_Premium As decimal(18,0)) AS [Right_CALL_Premium] , CAST(LeftVOl.Left_CE_Premium As decimal(18,0)) AS [Left_CALL_Premium]"
            DailyStrTkt = DailyStrTkt & $",CAST(RightVOl.Right_PocketTotalOI As decimal(18,0)) AS [Right_Total_OI] , CAST(LeftVOl.Left_PocketTotalOI As decimal(18,0)) AS [Left_Total_OI]"
            DailyStrTkt = DailyStrTkt & $",CAST(RightVOl.Right_PocketTotalPremium As decimal(18,0)) AS [Right_Total_Premium] , CAST(LeftVOl.Left_PocketTotalPremium As decimal(18,0)) AS [Left_Total_Premium]"
            ' Each side's OI is multiplied by its strike before subtracting. With left 10 × 200 =
            ' 2000 and right 5 × 300 = 1500, the column holds 500. This column uses the CE fields
            ' and the next one uses the PE fields.
            DailyStrTkt = DailyStrTkt & $",CAST(((LeftVOl.Left_CE_OI * LeftVOl.Left_CE_StrikeP) - (RightVOl.Right_CE_OI * RightVOl.Right_CE_StrikeP)) As Decimal(18,0)) AS [Put_TOTAL_Premium_Volume]"
            DailyStrTkt = DailyStrTkt & $",CAST(((LeftVOl.Left_PE_OI * LeftVOl.Left_PE_StrikeP) - (RightVOl.Right_PE_OI * RightVOl.Right_PE_StrikeP)) As Decimal(18,0)) AS [CALL_TOTAL_Premium_Volume] "

            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & "" & StartingDate.ToString("") & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & "" & StartingDate.ToString("") & ""
            DailyStrTkt = DailyStrTkt & ServerAddress
            DailyStrTkt = DailyStrTkt & ClientId.Replace("", "")
            DailyStrTkt = DailyStrTkt & AccessToken.Replace("", "")
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & "" & StartingDate.ToString("") & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ClientId.Replace("", "")
            DailyStrTkt = DailyStrTkt & AccessToken.Replace("", "")
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""
            DailyStrTkt = DailyStrTkt & ""

            Dim Outvalue As String = String.Empty

            Dim ConStr As String = "" & DatabaseName & "" & UserName & "" & CloseMarker & ""

            ' Fill is late-bound through Object. Given a connection string, the adapter opens the
            ' connection for Fill and closes it afterwards.
            Dim daSnap As Object = New SqlDataAdapter(DailyStrTkt, ConStr)
            daSnap.Fill(objLoadStruct)

            ' The result goes into the function-name variable, which the Return at the end hands
            ' back on both paths.
            BuildTradesTable = objLoadStruct

        Catch ex As Exception
            ' In an exception's trace the last frame is the method that caught it. LineNo is
            ' therefore the line in this method where the failing call was made, and it is 0 when
            ' no file and line information is available.
            Dim st As New StackTrace(ex, True)
            Dim LineNo As Integer = st.GetFrame(st.FrameCount - 1).GetFileLineNumber()

            ' The message joins the exception text, this method's name taken by reflection, and
            ' LineNo.
            InternalTradesErrorMessage = "InternalTradesnewExceptionerror" & ex.Message & "" & System.Reflection.MethodBase.GetCurrentMethod().Name & "" & LineNo

            BuildTradesTable = objLoadStruct
        End Try

        Return BuildTradesTable

    End Function

End Class
