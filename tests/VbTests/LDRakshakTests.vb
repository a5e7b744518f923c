Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization
Imports LDRakshakDll.Apex.LDRakshak.Dll
Imports Xunit

Public Class LDRakshakTests

    Private Shared Function Rows(ByVal count As Integer) As DataTable
        Dim table As New DataTable
        table.Columns.Add("Value", GetType(Decimal))
        For i As Integer = 1 To count
            table.Rows.Add(CDec(i))
        Next
        Return table
    End Function

    ' A job as a caller starts it: every job class derives from ApexClass, whose fields are read
    ' from the hidden string table, so the job stops when the table is reached.
    <Fact>
    Public Sub Job_StopsAtTheHiddenStringTable()
        Dim ex = Assert.Throws(Of NotSupportedException)(
            Function()
                Dim job As New ClsCapitalMTMRisk()
                Return job.CapitalMTMRisk("user", "password", ";DATA", Path.GetTempPath(), "Normal", "HO", "PC1")
            End Function)
        Assert.Equal("The hidden table behind Support.StringTable.GetString is not part of the source.", ex.Message)
    End Sub

    ' The licence check stays in force: with no licence table nothing passes the import step.
    <Fact>
    Public Sub TryImportRecords_DoesNotPassWithoutTheLicenceTable()
        Dim job = CType(FormatterServices.GetUninitializedObject(GetType(ClsCapitalMTMRisk)), ClsCapitalMTMRisk)
        Assert.Throws(Of NotSupportedException)(
            Function() job.TryImportRecords("user", "password", "DATA", "", "Normal", "HO", "PC1"))
        Assert.True(String.IsNullOrEmpty(job.SessionId))
    End Sub

    ' The licence text is encrypted with the key text fitted to the algorithm's key size and read
    ' back the same way.
    <Fact>
    Public Sub LicenseSerializer_RoundTripsWithTheSameKey()
        Dim writer As New ApexClass.LicenseSerializer(ApexClass.LicenseSerializer.Algorithm.Rijndael)
        writer.Key.Text = "KeyName"
        Dim encrypted = writer.Encrypt(New CryptoBuffer("licence record"))

        Dim reader As New ApexClass.LicenseSerializer(ApexClass.LicenseSerializer.Algorithm.Rijndael)
        reader.Key.Text = "KeyName"
        Assert.Equal("licence record", reader.Decrypt(New MemoryStream(encrypted.Bytes)).Text)
    End Sub

    ' A licence file written with one key cannot be read with another.
    <Fact>
    Public Sub LicenseSerializer_RefusesAnotherKey()
        Dim writer As New ApexClass.LicenseSerializer(ApexClass.LicenseSerializer.Algorithm.TripleDes)
        writer.Key.Text = "KeyName"
        Dim encrypted = writer.Encrypt(New CryptoBuffer("licence record"))

        Dim reader As New ApexClass.LicenseSerializer(ApexClass.LicenseSerializer.Algorithm.TripleDes)
        reader.Key.Text = "OtherKey"
        Assert.ThrowsAny(Of Exception)(Function() reader.Decrypt(New MemoryStream(encrypted.Bytes)).Text)
    End Sub

    ' ApexClass.Encrypt adds four tick digits that Decrypt drops; a wrong password gives "".
    <Fact>
    Public Sub ApexEncrypt_RoundTripsAndAWrongPasswordGivesEmpty()
        Dim job = CType(FormatterServices.GetUninitializedObject(GetType(ClsCapitalMTMRisk)), ApexClass)
        Dim decrypt = GetType(ApexClass).GetMethod("Decrypt", BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {GetType(String), GetType(String)}, Nothing)
        Dim cipher = job.Encrypt("PRODUCT", "pw")
        Assert.EndsWith("PRODUCT", CStr(decrypt.Invoke(job, {cipher, "pw"})))
        Assert.Equal("", CStr(decrypt.Invoke(job, {cipher, "other"})))
    End Sub

    <Fact>
    Public Sub SaveCapitalMTMRisk_RefusesMoreThan4000RowsBeforeConnecting()
        Dim message As String = "unchanged"
        Assert.False(New RkDataConnect().SaveCapitalMTMRisk("u", "p", "d", Rows(4001), message))
        Assert.EndsWith("more than 4000 rows in one batch", message)
    End Sub

    <Fact>
    Public Sub SaveCapitalMarginRisk_RefusesMoreThan1200Rows()
        Dim message As String = "unchanged"
        Assert.False(New RkDataConnect().SaveCapitalMarginRisk("u", "p", "d", Rows(1201), message))
        Assert.EndsWith("more than 1200 rows in one batch", message)
    End Sub

    <Fact>
    Public Sub SaveDataTable_RefusesMoreThan400Rows()
        Dim message As String = "unchanged"
        Assert.False(New RkDataConnect().RKDLL_LD_SaveDataTable("u", "p", "d", "PROC", Rows(401), message, "p_value"))
        Assert.EndsWith("more than 400 rows in one batch", message)
    End Sub

    ' Without an Oracle client the save reports the failure as text instead of throwing.
    <Fact>
    Public Sub SaveCapitalMTMRisk_ReportsAMissingOracleClient()
        Dim message As String = Nothing
        Assert.False(New RkDataConnect().SaveCapitalMTMRisk("u", "p", "d", Rows(2), message))
        Assert.StartsWith("Error while Saving in Capital MTM Risk ", message)
    End Sub

    ' A job whose connection template was emptied stops when it opens the connection: the
    ' procedure call throws to the caller before its own Try.
    <Fact>
    Public Sub LocalConnect_StopsAtTheEmptiedConnectionTemplate()
        Dim message As String = Nothing
        Assert.Throws(Of InvalidOperationException)(
            Function() New RkDataConnect().RKDLL_LD_LocalConnect("PROC", New ArrayList(), "u", "p", "d", 0, 0, message))
    End Sub

End Class
