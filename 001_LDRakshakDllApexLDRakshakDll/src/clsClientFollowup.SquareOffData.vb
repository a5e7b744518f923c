' Builds and runs one batched SQL script for each '~'-separated entry of ClientData from index
' five onward, and returns all their square-off rows merged into a single table. Each script joins
' shortfall rows from sumT_New with section rows for the transaction date and entry, stages NEWT
' and BSE customers into two temp tables, then selects per-scrip square-off amounts for the
' remaining customers. Credentials and the quoted data string are stored in fields before
' TryImportRecords and GetData run. Every failure sets ClientFollowupSquqreOffErrorMessage and
' returns UccConitaints, and two shared helpers double single quotes in text placed inside SQL
' literals.
Partial Public NotInheritable Class clsClientFollowup
    Inherits ApexClass

#Region " ClientFollowupSqureOff"

    ''' <summary>
    ''' Returns clientfollowupsquareoff data
    ''' </summary>
    ''' <param name="LoginId">Login Id</param>
    ''' <param name="Password">Password</param>
    ''' <param name="DataString">Data String</param>
    ''' <returns>DataTable</returns>
    Public Function ClientFollowupSqureOffData_New(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ExcludePOA As Boolean, ByVal ExcludeToDel As Boolean, ByVal SqOffPriority As Integer, ByVal ClientData As String, ByVal ComputerName As String, ByVal ExcludeIlliquidScrip As Boolean, ByVal IncCollForSqoff As Boolean) As DataTable

        ' The first five '~'-separated fields of ClientData are skipped, and the table produced at
        ' this index supplies the schema for dtFinal. For "a~b~c~d~e~NSE_NSE_101" only
        ' "NSE_NSE_101" is queried. With six or fewer fields the loop does not run and an empty
        ' table with no columns is returned.
        Const conIndex As Integer = 5
        Dim dt As New DataTable
        Dim dtFinal As New DataTable
        Dim strData() As String
        Dim sql As String
        Dim strErrorMessage As String

        _loginId = LoginId
        _password = Password
        ' Wraps each comma-separated item in single quotes without trimming: "A,B" becomes
        ' "'A','B'". This form, not the raw DataString, is what GetData receives, while
        ' TryImportRecords gets the raw text.
        _decodedDataString = String.Join(",", DataString.Split(","c).[Select](Function(str) "'" & str & "'"))

        _outputDirectory = LocalOutPutDirectory
        ' A False result returns UccConitaints (no table) before any query runs.
        If Not TryImportRecords(_loginId, _password, DataString, _outputDirectory, CalledFrom, BranchCode, ComputerName) Then
            Return UccConitaints
        End If

        Try

            strData = ClientData.Split("~"c)

            ' Each entry yields its own independent script and query. Results are appended in
            ' entry order, so dtFinal is ordered by entry first and by the script's ORDER BY
            ' within each entry.
            For i As Integer = conIndex To strData.Length - 1
                dt = New DataTable
                sql = ""

                ' The branch code and a "###" marker line come ahead of the SQL in the text handed
                ' to GetData, so their order must stay as it is.
                sql = sql & vbCrLf & BranchCode
                sql = sql & vbCrLf & "###"
                ' First statement: ms aggregates non-BSE sumT_New rows per customer and scrip, and
                ' c aggregates section rows on the same keys. Both are limited to the date and to
                ' the current entry, and the two are left-joined.
                sql = sql & vbCrLf & "SELECT XCHNG_CD, EXCTP_TYPE_CD, INSTRMTCD, INSTRMT, MkType, ISIN, MkTypeSeq, ChequeDate, SlipNo, c.CLTDPID, c.CLTDPNO, c.Segment,"
                sql = sql & vbCrLf & "GROUP_NAME, ac_name, cust_code, AMOUNT, PROVAMT, ms.SHRTFLLAMT, Sqoff_Amount, iMpPate, CLType, CLType_SHRTFLLAMT, PCTG,"
                sql = sql & vbCrLf & "ToDelBalance, c.sqoffIn, MGRNAME, ExcludeIlliquidScrip"
                sql = sql & vbCrLf & "FROM (SELECT XCHNG_CD, EXCTP_TYPE_CD, INSTRMTCD, MkType, INSTRMT, ISIN,"
                sql = sql & vbCrLf & "SUBSTRING(MkTypeSeq, 8, LEN(MkTypeSeq) - 7) AS MkTypeSeq, CLTDPID, CLTDPNO, ChequeDate, SlipNo,"
                sql = sql & vbCrLf & "[iMpPate] AS iMpPate, CASE WHEN [ShrtfllTyp] <> '' THEN ShrtfllTyp ELSE 'OTR' END AS CLType,"
                sql = sql & vbCrLf & "SUM(Amount) AS CLType_SHRTFLLAMT , [GROUP], ac_name, cust_code"
                sql = sql & vbCrLf & "FROM sumT_New"
                sql = sql & vbCrLf & "WHERE  [ShrtfllTyp] <>'BSE'"
                ' TransactionDate is turned into text by the default Visual Basic Date conversion,
                ' which follows the current culture. The server must read that text as the same
                ' day stored in ARDate.
                sql = sql & vbCrLf & "and ARDate='" & TransactionDate & "'"
                ' Each entry is read around its underscores. Text before the first '_' adds the
                ' exchange-type IN filter only when it is non-empty, and text after the last '_'
                ' is the list of DP numbers. An entry with no '_' makes Substring throw, and the
                ' Catch turns that into the failure result.
                If CBool(strData(i).Substring(0, strData(i).IndexOf("_")) <> "") Then sql = sql & vbCrLf & "AND ((EXCTP_TYPE_CD IN ('" & SqlLiteral(strData(i).Substring(0, strData(i).IndexOf("_") - 1)) & "'))"
                ' The text between the first and last '_' is matched against EXCTP_TYPE_CD with a
                ' trailing DEL or TRD part cut off. "NSEDEL" has DEL at position 4, which is above
                ' 1, so it becomes "NSE". "DEL" alone has DEL at position 1 and is kept whole. For
                ' "NSE_NSE_101,102" the first '_' is at 3 and the last at 7, so the middle is
                ' Substring(4, 3) = "NSE". An entry with only one '_' gives a length of -1 and
                ' throws.
                sql = sql & vbCrLf & "AND ('" & SqlLiteral(strData(i).Substring(strData(i).IndexOf("_") + 1, strData(i).LastIndexOf("_") - strData(i).IndexOf("_") - 1)) & "' = CASE WHEN CHARINDEX('DEL', EXCTP_TYPE_CD) > 1"
                sql = sql & vbCrLf & "THEN SUBSTRING(EXCTP_TYPE_CD, 1, CHARINDEX('DEL', EXCTP_TYPE_CD) - 1)"
                sql = sql & vbCrLf & "WHEN CHARINDEX('TRD', EXCTP_TYPE_CD) > 1"
                sql = sql & vbCrLf & "THEN SUBSTRING(EXCTP_TYPE_CD, 1, CHARINDEX('TRD', EXCTP_TYPE_CD) - 1)"
                sql = sql & vbCrLf & "ELSE EXCTP_TYPE_CD"
                sql = sql & vbCrLf & "END))"
                ' The text after the last '_' is the DP number list. For "NSE_NSE_101,102" that is
                ' Substring(8, 15 - 7 - 1) = "101,102", which SqlLiteralList turns into
                ' '101','102'.
                sql = sql & vbCrLf & "AND CLTDPNO in (" & SqlLiteralList(strData(i).Substring(strData(i).LastIndexOf("_") + 1, strData(i).Length - strData(i).LastIndexOf("_") - 1)) & ")"
                sql = sql & vbCrLf & "Group by [GROUP], ac_name, cust_code, XCHNG_CD, EXCTP_TYPE_CD, INSTRMT, ISIN,"
                sql = sql & vbCrLf & "ChequeDate, SlipNo, SUBSTRING(MkTypeSeq, 8, LEN(MkTypeSeq) - 7),INSTRMTCD, MkType, CLTDPID, CLTDPNO, iMpPate,"
                sql = sql & vbCrLf & "CASE WHEN [ShrtfllTyp] <> '' THEN ShrtfllTyp ELSE 'OTR' END) ms"
                sql = sql & vbCrLf & " LEFT OUTER JOIN (SELECT XCHNG_CD, EXCTP_TYPE_CD, INSTRMT, ISIN, SUBSTRING(MkTypeSeq, 8, LEN(MkTypeSeq) - 7)"
                sql = sql & vbCrLf & "AS MkTypeSeq, CLTDPID, CLTDPNO, CASE WHEN ([Quantity]= 0 OR [Quantity] is null or [Quantity]<0) then 0 else sum([Quantity]*[MV]) end AS PCTG, INSTRMTCD, MkType, SlipNo, ChequeDate,"
                sql = sql & vbCrLf & "Segment, MGRNAME, sqoffIn, ToDelBalance, ExcludeIlliquidScrip, cust_code"
                sql = sql & vbCrLf & "FROM   section"
                sql = sql & vbCrLf & "WHERE ARDate='" & TransactionDate & "'"
                If CBool(strData(i).Substring(0, strData(i).IndexOf("_")) <> "") Then sql = sql & vbCrLf & "AND ((EXCTP_TYPE_CD IN ('" & SqlLiteral(strData(i).Substring(0, strData(i).IndexOf("_") - 1)) & "'))"
                sql = sql & vbCrLf & "AND ('" & SqlLiteral(strData(i).Substring(strData(i).IndexOf("_") + 1, strData(i).LastIndexOf("_") - strData(i).IndexOf("_") - 1)) & "' = CASE WHEN CHARINDEX('DEL', EXCTP_TYPE_CD) > 1"
                sql = sql & vbCrLf & "THEN SUBSTRING(EXCTP_TYPE_CD, 1, CHARINDEX('DEL', EXCTP_TYPE_CD) - 1)"
                sql = sql & vbCrLf & "WHEN CHARINDEX('TRD', EXCTP_TYPE_CD) > 1"
                sql = sql & vbCrLf & "THEN SUBSTRING(EXCTP_TYPE_CD, 1, CHARINDEX('TRD', EXCTP_TYPE_CD) - 1)"
                sql = sql & vbCrLf & "ELSE EXCTP_TYPE_CD"
                sql = sql & vbCrLf & "END))"
                sql = sql & vbCrLf & "AND  CLTDPNO in (" & SqlLiteralList(strData(i).Substring(strData(i).LastIndexOf("_") + 1, strData(i).Length - strData(i).LastIndexOf("_") - 1)) & ")"
                sql = sql & vbCrLf & "Group by XCHNG_CD, EXCTP_TYPE_CD, INSTRMT, ISIN, SUBSTRING(MkTypeSeq, 8, LEN(MkTypeSeq) - 7),"
                sql = sql & vbCrLf & "CLTDPID, CLTDPNO, INSTRMTCD, MkType, SlipNo, ChequeDate, Segment, MGRNAME, ToDelBalance, sqoffIn, ExcludeIlliquidScrip, cust_code)"
                ' The join needs the full scrip, DP, series, cheque-date and slip-number key to
                ' match. Rows in ms with no section counterpart keep NULL c columns.
                sql = sql & vbCrLf & " c ON ms.XCHNG_CD = c.XCHNG_CD AND ms.EXCTP_TYPE_CD = c.EXCTP_TYPE_CD AND ms.INSTRMTCD = c.INSTRMTCD AND"
                sql = sql & vbCrLf & "ms.INSTRMT = c.INSTRMT AND ms.MkType = c.MkType AND ms.CLTDPID = c.CLTDPID AND ms.cust_code = c.cust_code and"
                sql = sql & vbCrLf & "ms.CLTDPNO = c.CLTDPNO AND ms.MkTypeSeq = c.MkTypeSeq and ms.ChequeDate=c.ChequeDate and ms.SlipNo= c.SlipNo"
                ' CLType is ShrtfllTyp, or 'OTR' when ShrtfllTyp is empty. These five shortfall
                ' types are always excluded, whatever the flags say.
                sql = sql & vbCrLf & "WHERE   ( ms.CLType <> 'NEWT' and ms.CLType <> 'F3' and ms.CLType <> 'F15' and ms.CLType <> 'NPA_' and ms.CLType <> 'IRR') "

                ' POA shortfalls are dropped only when the caller asks for it.
                If CBool(ExcludePOA = True) Then
                    sql = sql & vbCrLf & "AND ms.CLType <> 'POA' "
                End If

                ' With the flag set, collateral rows are kept unless their section row marks
                ' sqoffIn as 'N'.
                If CBool(IncCollForSqoff) Then
                    sql = sql & vbCrLf & "AND NOT (ms.CLType = 'COL' AND c.sqoffIn ='N')"
                End If

                sql = sql & vbCrLf & " AND ( ms.EXCTP_TYPE_CD <> 'BSE')"
                ' Rows whose iMpPate is zero, negative or NULL are dropped. Rows with no shortfall
                ' amount or no shortfall type are dropped as well.
                sql = sql & vbCrLf & "AND ms.iMpPate > 0"
                sql = sql & vbCrLf & "AND ms.iMpPate is not null"
                sql = sql & vbCrLf & "AND ms.CLType_SHRTFLLAMT is not null"
                sql = sql & vbCrLf & "AND (ms.CLType is not null and ms.CLType <> '')"
                sql = sql & vbCrLf & "group by ms.XCHNG_CD, ms.EXCTP_TYPE_CD, ms.INSTRMTCD, ms.INSTRMT, ms.MkType, ms.ISIN, ms.MkTypeSeq, ms.ChequeDate, ms.SlipNo, ms.CLType,"
                sql = sql & vbCrLf & "ms.CLType_SHRTFLLAMT, ms.CLTDPID, ms.CLTDPNO, c.CLTDPID, c.CLTDPNO, c.PCTG, c.Segment, c.MGRNAME"
                sql = sql & vbCrLf & ", ms.GROUP_NAME, ms.cust_code, ms.ac_name, ms.AMOUNT, ms.PROVAMT, ms.SHRTFLLAMT, Sqoff_Amount, c.MGRNAME,"
                sql = sql & vbCrLf & "iMpPate, c.ToDelBalance, c.sqoffIn, ExcludeIlliquidScrip"
                sql = sql & vbCrLf & ""
                ' Keeps groups whose net CDS-type amount, taken as an absolute value, is below
                ' SqoffIn. For CDS amounts of -300 and +100 the net is -200, and abs 200 < 500
                ' keeps the group.
                If CBool(ExcludeToDel) Then
                    sql = sql & vbCrLf & "HAVING  (ABS(SUM(CASE WHEN ms.EXCTP_TYPE_CD Like '%CDS%' or ms.EXCTP_TYPE_CD Like '%CDSL%' THEN ms.AMOUNT "
                    sql = sql & vbCrLf & "ELSE 0 END)) < SqoffIn))"

                Else
                    sql = sql & vbCrLf & "HAVING  ("
                    sql = sql & vbCrLf & "((ABS(SUM(CASE WHEN ms.EXCTP_TYPE_CD Like '%CDS%' or ms.EXCTP_TYPE_CD Like '%CDSL%' THEN ms.AMOUNT "
                    sql = sql & vbCrLf & "ELSE 0 END)) < SqoffIn))) "
                    sql = sql & vbCrLf & ""
                End If

                sql = sql & vbCrLf & ""


                ' Local temp tables are stored in tempdb under the given name plus a suffix, hence
                ' the LIKE. They are dropped first because SELECT INTO fails when the table
                ' already exists on the connection.
                sql = sql & vbCrLf & "If (SELECT COUNT(*) "
                sql = sql & vbCrLf & "From tempdb.INFORMATION_SCHEMA.TABLES "
                sql = sql & vbCrLf & "Where table_name like '#temp1%') > 0"
                sql = sql & vbCrLf & "Drop table #temp1"


                sql = sql & vbCrLf & "If (SELECT COUNT(*) "
                sql = sql & vbCrLf & "From tempdb.INFORMATION_SCHEMA.TABLES "
                sql = sql & vbCrLf & "Where table_name like '#temp2%') > 0"
                sql = sql & vbCrLf & "Drop table #temp2"

                sql = sql & vbCrLf & ""
                ' The leading semicolon ends the previous statement, which T-SQL requires before a
                ' WITH.
                sql = sql & vbCrLf & "; WITH cte (cust_code, CLType, Amount, CLTDPNO, CLTDPID, iMpPate,Segment) AS ( "
                sql = sql & vbCrLf & "SELECT distinct  cust_code, CLType, Sum(amount) Amount, CASE WHEN [ShrtfllTyp] <> '' THEN ShrtfllTyp ELSE 'OTR' END AS CLType, CLTDPNO, CLTDPID, iMpPate, Segment "
                sql = sql & vbCrLf & "FROM sumT_New  "
                ' Customers with a NEWT shortfall on the date and entry are gathered here into
                ' #temp1. The final statement excludes them.
                sql = sql & vbCrLf & "WHERE [ShrtfllTyp] = 'NEWT' "

                If CBool(ExcludeToDel) Then
                    ' TODEL rows leave this set only when ExcludeToDel is on. With it off,
                    ' customers whose NEWT rows are only TODEL are still excluded later.
                    sql = sql & " and EXCTP_TYPE_CD <>'TODEL' "
                End If

                sql = sql & "and ARDate='" & TransactionDate & "'"
                If CBool(strData(i).Substring(0, strData(i).IndexOf("_")) <> "") Then sql = sql & vbCrLf & "AND ((EXCTP_TYPE_CD IN ('" & SqlLiteral(strData(i).Substring(0, strData(i).IndexOf("_") - 1)) & "'))"
                sql = sql & vbCrLf & "AND ('" & SqlLiteral(strData(i).Substring(strData(i).IndexOf("_") + 1, strData(i).LastIndexOf("_") - strData(i).IndexOf("_") - 1)) & "' = CASE WHEN CHARINDEX('DEL', EXCTP_TYPE_CD) > 1"
                sql = sql & vbCrLf & "THEN SUBSTRING(EXCTP_TYPE_CD, 1, CHARINDEX('DEL', EXCTP_TYPE_CD) - 1)"
                sql = sql & vbCrLf & "WHEN CHARINDEX('TRD', EXCTP_TYPE_CD) > 1"
                sql = sql & vbCrLf & "THEN SUBSTRING(EXCTP_TYPE_CD, 1, CHARINDEX('TRD', EXCTP_TYPE_CD) - 1)"
                sql = sql & vbCrLf & "ELSE EXCTP_TYPE_CD"
                sql = sql & vbCrLf & "END))"
                sql = sql & vbCrLf & "AND CLTDPNO in (" & SqlLiteralList(strData(i).Substring(strData(i).LastIndexOf("_") + 1, strData(i).Length - strData(i).LastIndexOf("_") - 1)) & ")"
                sql = sql & vbCrLf & "GROUP BY cust_code, CLType, CLTDPNO, CLTDPID, iMpPate, Segment, ShrtfllTyp "
                sql = sql & vbCrLf & ") "
                ' SELECT INTO creates #temp1 with the CTE's columns. It lives only for the session
                ' that runs the batch.
                sql = sql & vbCrLf & "select  cust_code, CLType, Amount, CLTDPNO, CLTDPID, iMpPate,Segment into #temp1 from  cte "
                sql = sql & vbCrLf & ""


                sql = sql & vbCrLf & "; WITH cte1 (cust_code, CLType, Amount, CLTDPNO, CLTDPID, iMpPate,Segment) AS ( "
                sql = sql & vbCrLf & "SELECT distinct  cust_code, CLType, Sum(amount) Amount, CASE WHEN [ShrtfllTyp] <> '' THEN ShrtfllTyp ELSE 'OTR' END AS CLType, CLTDPNO, CLTDPID, iMpPate, Segment  "
                ' Customers with a BSE shortfall are gathered into #temp2 in the same way,
                ' filtered by the same date and entry.
                sql = sql & vbCrLf & "FROM sumT_New where [ShrtfllTyp] ='BSE' "
                sql = sql & vbCrLf & "and ARDate='" & TransactionDate & "'"
                If CBool(strData(i).Substring(0, strData(i).IndexOf("_")) <> "") Then sql = sql & vbCrLf & "AND ((EXCTP_TYPE_CD IN ('" & SqlLiteral(strData(i).Substring(0, strData(i).IndexOf("_") - 1)) & "'))"
                sql = sql & vbCrLf & "AND ('" & SqlLiteral(strData(i).Substring(strData(i).IndexOf("_") + 1, strData(i).LastIndexOf("_") - strData(i).IndexOf("_") - 1)) & "' = CASE WHEN CHARINDEX('DEL', EXCTP_TYPE_CD) > 1"
                sql = sql & vbCrLf & "THEN SUBSTRING(EXCTP_TYPE_CD, 1, CHARINDEX('DEL', EXCTP_TYPE_CD) - 1)"
                sql = sql & vbCrLf & "WHEN CHARINDEX('TRD', EXCTP_TYPE_CD) > 1"
                sql = sql & vbCrLf & "THEN SUBSTRING(EXCTP_TYPE_CD, 1, CHARINDEX('TRD', EXCTP_TYPE_CD) - 1)"
                sql = sql & vbCrLf & "ELSE EXCTP_TYPE_CD"
                sql = sql & vbCrLf & "END))"
                sql = sql & vbCrLf & "AND CLTDPNO in (" & SqlLiteralList(strData(i).Substring(strData(i).LastIndexOf("_") + 1, strData(i).Length - strData(i).LastIndexOf("_") - 1)) & ")"
                sql = sql & vbCrLf & "GROUP BY cust_code, CLType, CLTDPNO, CLTDPID, iMpPate, Segment, ShrtfllTyp "
                sql = sql & vbCrLf & ") "
                sql = sql & vbCrLf & "select  cust_code, CLType, Amount, CLTDPNO, CLTDPID, iMpPate,Segment into #temp2 from  cte1 "

                sql = sql & vbCrLf & ""
                ' Last statement of the batch. Member_Client_Name joins group, customer code and
                ' name as "G1/C001-Name". Under SQL Server's default string concatenation, a NULL
                ' part makes the whole name NULL. DISTINCT removes duplicate output rows.
                sql = sql & vbCrLf & "SELECT distinct [GROUP_NAME] + '/'  + [cust_code] + '-' + ac_name AS Member_Client_Name, * "
                sql = sql & vbCrLf & "FROM (SELECT *"
                ' SeriesTypeSeg is Segment up to its first '-', prefixed by 'CDS-' when
                ' EXCTP_TYPE_CD contains DEL; SeriesTypeSegMain adds '_' and MKTYPE without
                ' spaces. Amount is 0 when the abs net CDS sum is below SqoffIn, otherwise the
                ' total. SqOff_Amount is 0 for that case and for an illiquid match. Otherwise it
                ' uses the CDS sum C, the non-CDS sum N and the total T. With C = -500 and N =
                ' 200, T = -300 is not below C, so the result is 500 - 300 = 200. With N = -100, T
                ' = -600 < C, so it is 500 - 100 = 400. A zero C yields T.
                sql = sql & vbCrLf & "FROM (SELECT CASE WHEN CHARINDEX('DEL', ms.EXCTP_TYPE_CD) > 0 THEN 'CDS-' + SUBSTRING(c.Segment,1,CHARINDEX('-',c.Segment)-1) ELSE SUBSTRING(c.Segment,1,CHARINDEX('-',c.Segment)-1)  END AS SeriesTypeSeg, CASE WHEN CHARINDEX('DEL', ms.EXCTP_TYPE_CD) > 0 THEN 'CDS-' + SUBSTRING(c.Segment,1,CHARINDEX('-',c.Segment)-1)+'_'+REPLACE(ms.MKTYPE,' ','') ELSE SUBSTRING(c.Segment,1,CHARINDEX('-',c.Segment)-1)+'_'+REPLACE(ms.MKTYPE,' ','')   END AS SeriesTypeSegMain, SUBSTRING(c.[Segment],CHARINDEX('-',c.Segment)+1,CHARINDEX('_',c.Segment)-9) AS SubSegment, ms.MKTypeSeq AS Series, Ms.XCHNG_CD AS SCRIP_CD, Ms.INSTRMTCD AS SCRIP_NAME, CASE WHEN ABS(SUM(CASE WHEN ms.EXCTP_TYPE_CD LIKE '%CDS%' OR ms.EXCTP_TYPE_CD LIKE '%CDSL%' THEN ms.AMOUNT ELSE 0 END)) < SqoffIn THEN 0 ELSE SUM(ms.AMOUNT) END AS Amount, CASE WHEN CAST(Tmp8.ExcludeIlliquidScrip AS tinyint) = 0 AND CAST(Tmp8.ISIN AS varchar(MAX)) IS NULL OR CAST(Tmp8.ExcludeIlliquidScrip AS tinyint) = 1 AND CAST(Tmp8.ISIN AS varchar(MAX)) IS NOT NULL OR ABS(SUM(CASE WHEN ms.EXCTP_TYPE_CD LIKE '%CDS%' OR ms.EXCTP_TYPE_CD LIKE '%CDSL%' THEN ms.AMOUNT ELSE 0 END)) < SqoffIn THEN 0 WHEN SUM(CASE WHEN ms.EXCTP_TYPE_CD LIKE '%CDS%' OR ms.EXCTP_TYPE_CD LIKE '%CDSL%' THEN ms.AMOUNT ELSE 0 END) < 0 THEN CASE WHEN SUM(ms.AMOUNT) < SUM(CASE WHEN ms.EXCTP_TYPE_CD LIKE '%CDS%' OR ms.EXCTP_TYPE_CD LIKE '%CDSL%' THEN ms.AMOUNT ELSE 0 END) THEN ABS(SUM(CASE WHEN ms.EXCTP_TYPE_CD LIKE '%CDS%' OR ms.EXCTP_TYPE_CD LIKE '%CDSL%' THEN ms.AMOUNT ELSE 0 END)) - ABS(SUM(CASE WHEN ms.EXCTP_TYPE_CD NOT LIKE '%CDS%' AND ms.EXCTP_TYPE_CD NOT LIKE '%CDSL%' THEN ms.AMOUNT ELSE 0 END)) ELSE ABS(SUM(CASE WHEN ms.EXCTP_TYPE_CD LIKE '%CDS%' OR ms.EXCTP_TYPE_CD LIKE '%CDSL%' THEN ms.AMOUNT ELSE 0 END)) - ABS(SUM(ms.AMOUNT)) END WHEN SUM(CASE WHEN ms.EXCTP_TYPE_CD LIKE '%CDS%' OR ms.EXCTP_TYPE_CD LIKE '%CDSL%' THEN ms.AMOUNT ELSE 0 END) = 0 THEN SUM(ms.AMOUNT) ELSE CASE WHEN SUM(ms.AMOUNT) < SUM(CASE WHEN ms.EXCTP_TYPE_CD LIKE '%CDS%' OR ms.EXCTP_TYPE_CD LIKE '%CDSL%' THEN ms.AMOUNT ELSE 0 END) THEN ABS(SUM(CASE WHEN ms.EXCTP_TYPE_CD LIKE '%CDS%' OR ms.EXCTP_TYPE_CD LIKE '%CDSL%' THEN ms.AMOUNT ELSE 0 END)) - ABS(SUM(CASE WHEN ms.EXCTP_TYPE_CD NOT LIKE '%CDS%' AND ms.EXCTP_TYPE_CD NOT LIKE '%CDSL%' THEN ms.AMOUNT ELSE 0 END)) ELSE ABS(SUM(CASE WHEN ms.EXCTP_TYPE_CD LIKE '%CDS%' OR ms.EXCTP_TYPE_CD LIKE '%CDSL%' THEN ms.AMOUNT ELSE 0 END)) - ABS(SUM(ms.AMOUNT)) END END AS SqOff_Amount, ms.iMpPate AS ImpPate, ms.CLType, ms.CLType_SHRTFLLAMT, Tmp8.MGRNAME AS BM, ms.[GROUP_NAME], ms.[cust_code], ms.ac_name, Tmp8.ToDelBalance AS ToDelBalance, Case when CAST(Tmp8.ExcludeIlliquidScrip as tinyint)=0 and CAST(Tmp8.ISIN as varchar(max)) is null or CAST(Tmp8.ExcludeIlliquidScrip as tinyint)=1 and CAST(Tmp8.ISIN as varchar(max)) is not null Then 0 ELSE Tmp8.sqoffIn END AS sqoffIn "


                ' Ms is the ungrouped set of non-BSE sumT_New rows for the date and entry. The
                ' grouping happens in the outer query.
                sql = sql & vbCrLf & "FROM (SELECT XCHNG_CD, EXCTP_TYPE_CD, INSTRMTCD, INSTRMT, MkType, ISIN, MkTypeSeq, ChequeDate, SlipNo, CLTDPID, CLTDPNO, cust_code, GROUP_NAME, iMpPate, CLType, CLType_SHRTFLLAMT, PCTG, CASE WHEN [ShrtfllTyp] <> '' THEN ShrtfllTyp ELSE 'OTR' END AS CLType, Segment, MGRNAME, sqoffIn, ac_name"
                sql = sql & vbCrLf & "FROM   sumT_New"
                sql = sql & vbCrLf & "WHERE   [ShrtfllTyp] <> 'BSE'"
                sql = sql & vbCrLf & "and ARDate='" & TransactionDate & "'"
                If CBool(strData(i).Substring(0, strData(i).IndexOf("_")) <> "") Then sql = sql & vbCrLf & "AND ((EXCTP_TYPE_CD IN ('" & SqlLiteral(strData(i).Substring(0, strData(i).IndexOf("_") - 1)) & "'))"
                sql = sql & vbCrLf & "AND ('" & SqlLiteral(strData(i).Substring(strData(i).IndexOf("_") + 1, strData(i).LastIndexOf("_") - strData(i).IndexOf("_") - 1)) & "' = CASE WHEN CHARINDEX('DEL', EXCTP_TYPE_CD) > 1"
                sql = sql & vbCrLf & "THEN SUBSTRING(EXCTP_TYPE_CD, 1, CHARINDEX('DEL', EXCTP_TYPE_CD) - 1)"
                sql = sql & vbCrLf & "WHEN CHARINDEX('TRD', EXCTP_TYPE_CD) > 1"
                sql = sql & vbCrLf & "THEN SUBSTRING(EXCTP_TYPE_CD, 1, CHARINDEX('TRD', EXCTP_TYPE_CD) - 1)"
                sql = sql & vbCrLf & "ELSE EXCTP_TYPE_CD"
                sql = sql & vbCrLf & "END))"
                sql = sql & vbCrLf & "AND  CLTDPNO IN (" & SqlLiteralList(strData(i).Substring(strData(i).LastIndexOf("_") + 1, strData(i).Length - strData(i).LastIndexOf("_") - 1)) & "))  AS Ms"
                ' Tmp8 supplies segment, manager, ToDelBalance, sqoffIn and the illiquid flag from
                ' section. MkTypeSeq drops its first seven characters so it can match the value
                ' stored in sumT_New.
                sql = sql & vbCrLf & "LEFT OUTER JOIN (SELECT  XCHNG_CD, EXCTP_TYPE_CD, INSTRMT, ISIN, SUBSTRING(MkTypeSeq, 8, LEN(MkTypeSeq) - 7) AS MkTypeSeq, INSTRMTCD, MkType, ChequeDate, SlipNo, CLTDPID, CLTDPNO, Segment, MGRNAME, ToDelBalance, sqoffIn, ExcludeIlliquidScrip"
                sql = sql & vbCrLf & "FROM   section"
                sql = sql & vbCrLf & "WHERE ARDate='" & TransactionDate & "'"
                If CBool(strData(i).Substring(0, strData(i).IndexOf("_")) <> "") Then sql = sql & vbCrLf & "AND ((EXCTP_TYPE_CD IN ('" & SqlLiteral(strData(i).Substring(0, strData(i).IndexOf("_") - 1)) & "'))"
                sql = sql & vbCrLf & "AND ('" & SqlLiteral(strData(i).Substring(strData(i).IndexOf("_") + 1, strData(i).LastIndexOf("_") - strData(i).IndexOf("_") - 1)) & "' = CASE WHEN CHARINDEX('DEL', EXCTP_TYPE_CD) > 1"
                sql = sql & vbCrLf & "THEN SUBSTRING(EXCTP_TYPE_CD, 1, CHARINDEX('DEL', EXCTP_TYPE_CD) - 1)"
                sql = sql & vbCrLf & "WHEN CHARINDEX('TRD', EXCTP_TYPE_CD) > 1"
                sql = sql & vbCrLf & "THEN SUBSTRING(EXCTP_TYPE_CD, 1, CHARINDEX('TRD', EXCTP_TYPE_CD) - 1)"
                sql = sql & vbCrLf & "ELSE EXCTP_TYPE_CD"
                sql = sql & vbCrLf & "END))"
                sql = sql & vbCrLf & "AND  CLTDPNO in (" & SqlLiteralList(strData(i).Substring(strData(i).LastIndexOf("_") + 1, strData(i).Length - strData(i).LastIndexOf("_") - 1)) & "))  AS Tmp8  ON Ms.XCHNG_CD = Tmp8.XCHNG_CD AND Ms.EXCTP_TYPE_CD = Tmp8.EXCTP_TYPE_CD"
                sql = sql & vbCrLf & "AND Ms.INSTRMTCD = Tmp8.INSTRMTCD AND Ms.INSTRMT = Tmp8.INSTRMT AND Ms.MkType = Tmp8.MkType AND Ms.CLTDPID = Tmp8.CLTDPID AND"
                sql = sql & vbCrLf & "Ms.CLTDPNO = Tmp8.CLTDPNO AND Ms.MkTypeSeq = Tmp8.MkTypeSeq AND Ms.ChequeDate = Tmp8.ChequeDate AND Ms.SlipNo = Tmp8.SlipNo"
                ' Applies the same shortfall-type exclusions as the first statement, so both
                ' result sets use one rule set.
                sql = sql & vbCrLf & "WHERE    (ms.CLType <> 'NEWT' and ms.CLType <> 'F3' and  ms.CLType <> 'F15' and ms.CLType <> 'NPA_' and ms.CLType <> 'IRR')"

                If CBool(ExcludePOA = True) Then
                    sql = sql & vbCrLf & "AND ms.CLType <> 'POA' "
                End If

                If CBool(ExcludeToDel = True) Then
                    sql = sql & " and EXCTP_TYPE_CD <>'TODEL' "
                End If


                ' Same collateral rule as in the first statement, this time read from Tmp8.
                If CBool(IncCollForSqoff) Then
                    sql = sql & vbCrLf & "AND NOT (Ms.CLType = 'COL' AND Tmp8.sqoffIn ='N')"

                End If

                ' Removes every customer staged in #temp1 or #temp2, so a customer with any NEWT
                ' or BSE shortfall on this entry produces no square-off rows.
                sql = sql & "and ms.cust_code not in (Select cust_code from #temp1)"
                sql = sql & "and ms.cust_code not in (Select cust_code from #temp2)"
                sql = sql & vbCrLf & "and  iMpPate > 0"
                sql = sql & vbCrLf & "group by ms.XCHNG_CD, ms.EXCTP_TYPE_CD, ms.INSTRMTCD, ms.INSTRMT, ms.MkType, ms.ISIN, ms.MkTypeSeq, ms.ChequeDate, ms.SlipNo, ms.CLType,"
                sql = sql & vbCrLf & "ms.CLType_SHRTFLLAMT, ms.CLTDPID, ms.CLTDPNO, Tmp8.CLTDPID, Tmp8.CLTDPNO, Tmp8.PCTG, Tmp8.Segment,Tmp8.ToDelBalance, Tmp8.sqoffIn, Tmp8.MGRNAME"
                sql = sql & vbCrLf & ", ms.GROUP_NAME, ms.cust_code, ms.ac_name, ms.AMOUNT, ms.PROVAMT, ms.SHRTFLLAMT, Sqoff_Amount, Tmp8.MGRNAME, iMpPate,ExcludeIlliquidScrip"

                sql = sql & vbCrLf & ""
                ' Keeps only groups whose abs net CDS amount is below sqoffIn, the same threshold
                ' rule the first statement uses.
                If CBool(ExcludeToDel) Then
                    sql = sql & vbCrLf & "HAVING  (ABS(SUM(CASE WHEN ms.EXCTP_TYPE_CD Like '%CDS%' or ms.EXCTP_TYPE_CD Like '%CDSL%' THEN ms.AMOUNT "
                    sql = sql & vbCrLf & "ELSE 0 END)) < sqoffIn))"

                Else
                    sql = sql & vbCrLf & "HAVING  ("
                    sql = sql & vbCrLf & "((ABS(SUM(CASE WHEN ms.EXCTP_TYPE_CD Like '%CDS%' or ms.EXCTP_TYPE_CD Like '%CDSL%' THEN ms.AMOUNT "
                    sql = sql & vbCrLf & "ELSE 0 END)) < sqoffIn))) "
                    sql = sql & vbCrLf & ""
                End If

                sql = sql & vbCrLf & ")  As sqoff "

                ' SqOffPriority 1 to 8 sort by branch manager, then by client, then by the chosen
                ' keys; 9 sorts by manager alone. Any other value adds no ORDER BY, so the row
                ' order is not defined.
                If CBool(SqOffPriority = 1) Then
                    sql = sql & vbCrLf & "Order By BM,[Member_Client_Name],ImpPate,SCRIP_CD, SqOff_Amount Desc"
                ElseIf CBool(SqOffPriority = 2) Then
                    sql = sql & vbCrLf & "Order By BM,[Member_Client_Name],SCRIP_CD,SqOff_Amount Desc"
                ElseIf CBool(SqOffPriority = 3) Then
                    sql = sql & vbCrLf & "Order By BM,[Member_Client_Name],ImpPate,SqOff_Amount Desc"
                ElseIf CBool(SqOffPriority = 4) Then
                    sql = sql & vbCrLf & "Order By BM,[Member_Client_Name],SqOff_Amount Desc"
                ElseIf CBool(SqOffPriority = 5) Then
                    sql = sql & vbCrLf & "Order By BM,[Member_Client_Name],ImpPate"
                ElseIf CBool(SqOffPriority = 6) Then
                    sql = sql & vbCrLf & "Order By BM,[Member_Client_Name],SCRIP_CD"
                ElseIf CBool(SqOffPriority = 7) Then
                    sql = sql & vbCrLf & "Order By BM,[Member_Client_Name],SqOff_Amount Desc"
                ElseIf CBool(SqOffPriority = 8) Then
                    sql = sql & vbCrLf & "Order By BM,[Member_Client_Name]"
                ElseIf CBool(SqOffPriority = 9) Then
                    sql = sql & vbCrLf & "Order By BM"

                End If

                ' Preset here so that a GetData failure leaves a message in place before its own
                ' detail replaces it.
                ClientFollowupSquqreOffErrorMessage = "Query not executed while fetching clientfollowup squareoff data(1)"

                strErrorMessage = String.Empty
                ' GetData gets the whole batch along with the stored credentials and quoted data
                ' string. The check below reads strErrorMessage after the call.
                dt = Me.GetData(sql, _loginId, _password, _decodedDataString, strErrorMessage)

                ' strErrorMessage is read as '~'-separated fields: code, message, detail. "5~Query
                ' not executed while fetching clientfollowup squareoff data(1)~timeout" stores
                ' "timeout" and returns the failure result, while a code of "0" continues. With
                ' fewer than two fields, or a non-numeric code in the comparison, an exception is
                ' thrown and the Catch returns the failure result.
                If strErrorMessage.Split("~"c)(1) = "Query not executed while fetching clientfollowup squareoff data(1)" AndAlso strErrorMessage.Split("~"c)(0) <> 0 Then
                    ClientFollowupSquqreOffErrorMessage = strErrorMessage.Split("~"c)(2)
                    Return UccConitaints
                End If

                ' On the first processed entry the column layout is copied, without rows, so every
                ' later Merge appends into the same schema.
                If i = conIndex Then
                    dtFinal = dt.Clone
                End If

                ' Appends this entry's rows. Merge also adds any columns that a later result has
                ' and dtFinal lacks.
                dtFinal.Merge(dt)
            Next
        Catch ex As Exception
            ' Any exception, including one from a malformed entry, becomes the failure result, and
            ' rows already merged are discarded.
            ClientFollowupSquqreOffErrorMessage = ex.Message
            Return UccConitaints
        End Try

        ' Holds every entry's rows in entry order. The table is empty when ClientData has no
        ' entries past index four.
        Return dtFinal


    End Function

    ''' <summary>
    ''' Doubles each single quote so the text stays one SQL string literal: "O'Neil" becomes
    ''' "O''Neil". A Nothing value throws, but the callers here only pass Substring results.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal value As String) As String
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds a quoted, comma-separated IN list. " 101,'102' ,x'y" splits into three items, each is
    ''' trimmed of spaces and then of outer quotes, and the result is "'101','102','x''y'". An empty
    ''' input yields "''".
    ''' </summary>
    Private Shared Function SqlLiteralList(ByVal value As String) As String
        Return String.Join(",", value.Split(","c).[Select](Function(item) "'" & SqlLiteral(item.Trim().Trim("'"c)) & "'"))
    End Function

#End Region

End Class
