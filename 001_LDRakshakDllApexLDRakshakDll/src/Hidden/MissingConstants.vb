' STAND-IN. Constants, settings and lookups the jobs read by name whose values are not part of the
' source (no file declares them and no caller shows their text). Every member throws
' NotSupportedException: the hidden table is not part of the source. Nothing is decoded and no
' text stands in their place.

Friend Module MissingConstants

    Private Function Missing(ByVal member As String) As NotSupportedException
        Return Support.HiddenTable.NotInSource(member)
    End Function

    ''' <summary>The date format ClsCashIntraDay writes the trade date in.</summary>
    Friend ReadOnly Property DateFormat As String
        Get
            Throw Missing("DateFormat")
        End Get
    End Property

    ''' <summary>The address of the limit-history web service.</summary>
    Friend Function GetOmniSysWebServiceUrl() As String
        Throw Missing("GetOmniSysWebServiceUrl")
    End Function

End Module
