' Gathers span margin tables, held in the class's own fields for each exchange or segment, into
' one DataSet, and formats a tick count as a clock-style string. LoadAllSpanTables merges
' client-wise tables into one table and summary tables into another. It then drops each merged
' field, so the fields must be filled again before the next call.
Partial Public MustInherit Class SpanCalculate : Inherits ApexClass

    ''' <summary>
    ''' Days are dropped because TimeSpan.Hours runs 0 to 23. Milliseconds are not padded, so
    ''' 15,000,000 ticks gives "00:00:01:500" and 5 ms gives "00:00:00:5".
    ''' </summary>
    Private Function getTimeDifferece(ByVal ticks As Long) As String

        Dim t As TimeSpan
        t = New TimeSpan(ticks)


        Dim st As String = String.Empty

        st = ""
        st = st + t.Hours.ToString("00") + ":"
        st = st + t.Minutes.ToString("00") + ":"
        st = st + t.Seconds.ToString("00") + ":"
        st = st & t.Milliseconds

        Return st
    End Function
    ''' <summary>
    ''' Returns a DataSet that always holds two tables, CWP_VIEW at index 0 and MarginData at index
    ''' 1. A table stays empty when its flag is False.
    ''' </summary>
    Friend Function LoadAllSpanTables(ByVal NSEClientData As Boolean, ByVal Summary As Boolean, Optional ByVal Fomtm As Boolean = False) As DataSet

        Dim dsSPan As DataSet
        dsSPan = New DataSet
        Dim dt As New DataTable
        Dim dt1 As New DataTable
        If NSEClientData = True Then
            ' With no primary key, Merge appends every row rather than matching rows by key.
            ClientWiseSpanNSEF.PrimaryKey = Nothing
            ClientWiseSpanCALTATRA.PrimaryKey = Nothing
            ClientWiseSpanMCXC.PrimaryKey = Nothing
            ClientWiseSpanNSEC.PrimaryKey = Nothing
            ClientWiseSpanBSEC.PrimaryKey = Nothing
            ClientWiseSpanNCDX.PrimaryKey = Nothing
            ClientWiseSpanBSEF.PrimaryKey = Nothing
            ClientWiseSpanMCXD.PrimaryKey = Nothing
            dt.Merge(ClientWiseSpanNSEF)
            dt.Merge(ClientWiseSpanCALTATRA)
            dt.Merge(ClientWiseSpanMCXC)
            dt.Merge(ClientWiseSpanNSEC)
            dt.Merge(ClientWiseSpanBSEC)
            dt.Merge(ClientWiseSpanNCDX)
            dt.Merge(ClientWiseSpanBSEF)
            dt.Merge(ClientWiseSpanMCXD)
            ' Merge was given a null table after these fields were cleared, so a repeat call needs
            ' the tables loaded again.
            ClientWiseSpanNSEF = Nothing
            ClientWiseSpanCALTATRA = Nothing
            ClientWiseSpanMCXC = Nothing
            ClientWiseSpanNSEC = Nothing
            ClientWiseSpanBSEC = Nothing
            ClientWiseSpanNCDX = Nothing
            ClientWiseSpanBSEF = Nothing
            ClientWiseSpanMCXD = Nothing

        End If
        If Summary = True Then
            ' Fomtm adds three more summary tables ahead of the others.
            If Fomtm Then
                dt1.Merge(SummaryWiseSpanBSE)
                dt1.Merge(SummaryWiseSpanNSE)
                dt1.Merge(SummaryWiseSpanMCXS)
            End If
            dt1.Merge(SummaryWiseSpanNSEF)
            dt1.Merge(SummaryWiseSpanCALTATRA)
            dt1.Merge(SummaryWiseSpanNCDX)
            dt1.Merge(SummaryWiseSpanMCXC)
            dt1.Merge(SummaryWiseSpanNSEC)
            dt1.Merge(SummaryWiseSpanBSEC)
            dt1.Merge(SummaryWiseSpanBSEF)
            dt1.Merge(SummaryWiseSpanMCXD)
            dt1.Merge(SummaryWiseFomtm)
            SummaryWiseSpanNSEF = Nothing
            SummaryWiseSpanCALTATRA = Nothing
            SummaryWiseSpanNCDX = Nothing
            SummaryWiseSpanMCXC = Nothing
            SummaryWiseSpanNSEC = Nothing
            SummaryWiseSpanBSEC = Nothing
            SummaryWiseSpanBSEF = Nothing
            SummaryWiseSpanMCXD = Nothing
            SummaryWiseFomtm = Nothing
        End If
        dt1.TableName = "MarginData"
        dt.TableName = "CWP_VIEW"

        dsSPan.Tables.Add(dt)
        dsSPan.Tables.Add(dt1)
        Return dsSPan
    End Function

End Class
