Partial Public Class RkDataConnect

#Region "Row fields for array binding"

    ' The save functions (SaveMarginShortfallCapital, SaveCapitalMTMRisk, SaveCapitalMarginRisk) bind
    ' one array per procedure parameter, each read from every row of the caller's table through one
    ' of these accessors. The table holds one column per parameter, in the order the parameters are
    ' added, so each accessor reads the column at its parameter's position. A DBNull is sent as 0 for
    ' amounts, as Nothing for text and as Date.MinValue for dates.

    Private Shared Function DecimalAt(ByVal row As DataRow, ByVal index As Integer) As Decimal
        ' Convert.ToDecimal throws InvalidCastException on DBNull, so the null check must come
        ' first; a null amount is then sent as 0 and can't be told apart from a stored zero. A
        ' string cell is parsed, so "12.5" gives 12.5, while "abc" throws FormatException. In
        ' SaveMarginShortfallCapital that exception lands in its Catch and the whole batch fails
        ' with no rows inserted. An index past the last column throws IndexOutOfRangeException the
        ' same way.
        If row.IsNull(index) Then Return 0D
        ' A Double cell is converted by Convert.ToDecimal(Double), which keeps at most 15
        ' significant digits, so a very long binary value may be rounded before it is sent.
        Return Convert.ToDecimal(row(index))
    End Function

    Private Shared Function StringAt(ByVal row As DataRow, ByVal index As Integer) As String
        ' Convert.ToString(DBNull.Value) would give an empty string, so this check is what keeps a
        ' null cell as Nothing rather than "".
        If row.IsNull(index) Then Return Nothing
        ' Non-string cells are formatted with the current culture, so a decimal 1.5 may come out
        ' as "1.5" or "1,5" depending on the machine's settings.
        Return Convert.ToString(row(index))
    End Function

    Private Shared Function DateAt(ByVal row As DataRow, ByVal index As Integer) As Date
        ' A null date becomes Date.MinValue, so a real Date.MinValue in the table and a null cell
        ' reach the database as the same value.
        If row.IsNull(index) Then Return Date.MinValue
        ' A DateTime cell passes through unchanged, while a string cell is parsed under the
        ' current culture. Text that does not parse throws FormatException and fails the batch
        ' like a bad amount.
        Return Convert.ToDateTime(row(index))
    End Function

    ' RkDataConnect.MarginShortfall
    Private Shared Function ReadDateTimeField(ByVal row As DataRow) As Date
        ' The Margin Shortfall accessors read columns 0 to 32: a date, a string, then 31 amounts.
        ' That matches the 33 Parameters.Add calls in SaveMarginShortfallCapital, so the table
        ' needs at least 33 columns in that order. Each accessor runs once per row while Select
        ' builds its array.
        Return DateAt(row, 0)
    End Function
    Private Shared Function ReadStringField(ByVal row As DataRow) As String
        Return StringAt(row, 1)
    End Function
    Private Shared Function ReadDecimalFieldOne(ByVal row As DataRow) As Decimal
        ' The word in each name counts from one while the column index counts from two, so
        ' ReadDecimalFieldOne reads column 2 and ReadDecimalFieldFive reads column 6.
        Return DecimalAt(row, 2)
    End Function
    Private Shared Function ReadDecimalFieldTwo(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 3)
    End Function
    Private Shared Function ReadDecimalFieldThree(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 4)
    End Function
    Private Shared Function ReadDecimalFieldFour(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 5)
    End Function
    Private Shared Function ReadDecimalFieldFive(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 6)
    End Function
    Private Shared Function GetDecimalField01(ByVal row As DataRow) As Decimal
        ' In this group the number in the name is not the column. The column is that number plus
        ' 6, so GetDecimalField01 reads column 7.
        Return DecimalAt(row, 7)
    End Function
    Private Shared Function GetDecimalField02(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 8)
    End Function
    Private Shared Function GetDecimalField03(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 9)
    End Function
    Private Shared Function GetDecimalField04(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 10)
    End Function
    Private Shared Function GetDecimalField05(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 11)
    End Function
    Private Shared Function GetDecimalField06(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 12)
    End Function
    Private Shared Function GetDecimalField07(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 13)
    End Function
    Private Shared Function GetDecimalField08(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 14)
    End Function
    Private Shared Function GetDecimalField09(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 15)
    End Function
    Private Shared Function GetDecimalField10(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 16)
    End Function
    Private Shared Function GetDecimalField11(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 17)
    End Function
    Private Shared Function GetDecimalField12(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 18)
    End Function
    Private Shared Function GetDecimalField13(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 19)
    End Function
    Private Shared Function GetDecimalField14(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 20)
    End Function
    Private Shared Function GetDecimalField15(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 21)
    End Function
    Private Shared Function GetDecimalField16(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 22)
    End Function
    Private Shared Function GetDecimalField17(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 23)
    End Function
    Private Shared Function GetDecimalField18(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 24)
    End Function
    Private Shared Function GetDecimalField19(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 25)
    End Function
    Private Shared Function GetDecimalField20(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 26)
    End Function
    Private Shared Function GetDecimalField21(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 27)
    End Function
    Private Shared Function GetDecimalField22(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 28)
    End Function
    Private Shared Function GetDecimalField23(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 29)
    End Function
    Private Shared Function GetDecimalField24(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 30)
    End Function
    Private Shared Function GetDecimalField25(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 31)
    End Function
    Private Shared Function GetDecimalField26(ByVal row As DataRow) As Decimal
        ' GetDecimalField26 reads column 32 (26 + 6), the last column of the Margin Shortfall
        ' table. If the table has fewer than 33 columns, this accessor throws for every row.
        Return DecimalAt(row, 32)
    End Function

    ' RkDataConnect.CapitalMTMRisk
    Private Shared Function GetDateField01(ByVal row As DataRow) As Date
        ' Column positions start again at 0 here because each group reads its own table. This
        ' group reads columns 0 to 15: a date, four strings, then eleven amounts.
        Return DateAt(row, 0)
    End Function
    Private Shared Function GetStringField01(ByVal row As DataRow) As String
        Return StringAt(row, 1)
    End Function
    Private Shared Function GetStringField02(ByVal row As DataRow) As String
        Return StringAt(row, 2)
    End Function
    Private Shared Function GetStringField03(ByVal row As DataRow) As String
        Return StringAt(row, 3)
    End Function
    Private Shared Function GetStringField04(ByVal row As DataRow) As String
        Return StringAt(row, 4)
    End Function
    Private Shared Function GetDecimalField27(ByVal row As DataRow) As Decimal
        ' The amounts in this group continue the numbering from the group above. Their column is
        ' the number minus 22, so GetDecimalField27 reads column 5.
        Return DecimalAt(row, 5)
    End Function
    Private Shared Function GetDecimalField28(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 6)
    End Function
    Private Shared Function GetDecimalField29(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 7)
    End Function
    Private Shared Function GetDecimalField30(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 8)
    End Function
    Private Shared Function GetDecimalField31(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 9)
    End Function
    Private Shared Function GetDecimalField32(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 10)
    End Function
    Private Shared Function GetDecimalField33(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 11)
    End Function
    Private Shared Function GetDecimalField34(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 12)
    End Function
    Private Shared Function GetDecimalField35(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 13)
    End Function
    Private Shared Function GetDecimalField36(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 14)
    End Function
    Private Shared Function GetDecimalField37(ByVal row As DataRow) As Decimal
        ' GetDecimalField37 reads column 15 (37 − 22), the last column this group needs, so its
        ' table must have at least 16 columns.
        Return DecimalAt(row, 15)
    End Function

    ' RkDataConnect.CapitalMarginRisk
    Private Shared Function GetDateField02(ByVal row As DataRow) As Date
        ' This group reads columns 0 to 28 of its own table: a date, a string, then 27 amounts.
        Return DateAt(row, 0)
    End Function
    Private Shared Function GetStringField05(ByVal row As DataRow) As String
        Return StringAt(row, 1)
    End Function
    Private Shared Function GetDecimalField38(ByVal row As DataRow) As Decimal
        ' Here the column is the number minus 36, so GetDecimalField38 reads column 2 and
        ' GetDecimalField59 reads column 23.
        Return DecimalAt(row, 2)
    End Function
    Private Shared Function GetDecimalField39(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 3)
    End Function
    Private Shared Function GetDecimalField40(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 4)
    End Function
    Private Shared Function GetDecimalField41(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 5)
    End Function
    Private Shared Function GetDecimalField42(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 6)
    End Function
    Private Shared Function GetDecimalField43(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 7)
    End Function
    Private Shared Function GetDecimalField44(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 8)
    End Function
    Private Shared Function GetDecimalField45(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 9)
    End Function
    Private Shared Function GetDecimalField46(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 10)
    End Function
    Private Shared Function GetDecimalField47(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 11)
    End Function
    Private Shared Function GetDecimalField48(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 12)
    End Function
    Private Shared Function GetDecimalField49(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 13)
    End Function
    Private Shared Function GetDecimalField50(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 14)
    End Function
    Private Shared Function GetDecimalField51(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 15)
    End Function
    Private Shared Function GetDecimalField52(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 16)
    End Function
    Private Shared Function GetDecimalField53(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 17)
    End Function
    Private Shared Function GetDecimalField54(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 18)
    End Function
    Private Shared Function GetDecimalField55(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 19)
    End Function
    Private Shared Function GetDecimalField56(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 20)
    End Function
    Private Shared Function GetDecimalField57(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 21)
    End Function
    Private Shared Function GetDecimalField58(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 22)
    End Function
    Private Shared Function GetDecimalField59(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 23)
    End Function
    Private Shared Function ReadDecimalColumn1(ByVal row As DataRow) As Decimal
        ' The ReadDecimalColumn accessors continue the same run of columns. ReadDecimalColumnN
        ' reads column 23 + N, so ReadDecimalColumn1 reads column 24.
        Return DecimalAt(row, 24)
    End Function
    Private Shared Function ReadDecimalColumn2(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 25)
    End Function
    Private Shared Function ReadDecimalColumn3(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 26)
    End Function
    Private Shared Function ReadDecimalColumn4(ByVal row As DataRow) As Decimal
        Return DecimalAt(row, 27)
    End Function
    Private Shared Function ReadDecimalColumn5(ByVal row As DataRow) As Decimal
        ' ReadDecimalColumn5 reads column 28, the last one in this group, so its table must have
        ' at least 29 columns. Adding a column in the middle shifts every accessor after it, so
        ' each later index has to move by one.
        Return DecimalAt(row, 28)
    End Function

#End Region

End Class
