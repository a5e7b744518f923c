' Holds the per-instance state of the sealed ClsMangementDashbord class, which extends
' SpanCalculate. The state is a block of public string fields that start as the empty string, one
' string field set by a method call, and 241 public DataTable fields that each start as a new,
' empty table. Every field has an initializer, and VB runs instance initializers after the
' SpanCalculate constructor returns and before the rest of this class's constructor body. As a
' result, every new object owns its own strings and tables. Being public and mutable, any field
' can be read, assigned or replaced by any code holding an instance, with no method checking the
' change. Because the class is NotInheritable, these fields cannot be extended or hidden by a
' subclass.
Imports System.Data.SqlClient
Imports System.Data
Imports V = System.Data
Imports System.Math
Imports System.Security.Cryptography
Partial Public NotInheritable Class ClsMangementDashbord
    Inherits SpanCalculate
    ''' <summary>
    ''' The string fields start as String.Empty instead of Nothing. Reading one before any
    ''' assignment therefore gives a zero-length string, so calls such as Length, Trim or
    ''' concatenation do not throw a NullReferenceException. Each field keeps whatever was last
    ''' written to it until it is assigned again.
    ''' </summary>
    Public ManagementDashboardErrorMessage_1 As String = String.Empty
    Public TrunOverErrorMessage As String = String.Empty
    Public ClientTrunOverErrorMessage As String = String.Empty
    Public ScripsTrunOverErrorMessage As String = String.Empty
    Public ClientMTMErrorMessage As String = String.Empty
    Public ScripMTMErrorMessage As String = String.Empty
    Public BranchMTMErrorMessage As String = String.Empty
    Public TerminalMTMErrorMessage As String = String.Empty
    Public ClientPositionErrorMessage As String = String.Empty
    Public ScripPositionErrorMessage As String = String.Empty
    Public ShortSaleStatisticsErrorMessage As String = String.Empty
    Public ChequeBounceErrorMessage As String = String.Empty
    Public MGMSpanErrorMessage As String = String.Empty
    Public ObligationErrorMessage As String = String.Empty
    Public MGMPreviousSpanErrorMessage As String = String.Empty
    Public ClientWiseMarketLimitErrorMessage As String = String.Empty
    Public ScripWiseMarketLimitErrorMessage As String = String.Empty
    Public ModifiedTradesErrorMessage As String = String.Empty
    Public InternalTradesErrorMessage As String = String.Empty
    ''' <summary>
    ''' These numbered text fields follow the same start-empty rule. Nothing in this file assigns
    ''' them after construction, so any other value they hold later was written by code outside
    ''' these initializers.
    ''' </summary>
    Public TextField05 As String = String.Empty
    Public TextField06 As String = String.Empty
    Public TextField07 As String = String.Empty
    Public TextField08 As String = String.Empty
    ''' <summary>
    ''' LastError and the numbered ErrorMessage fields are independent of each other and of the
    ''' fields above. Writing one does not clear or change any other, so a value stays visible until
    ''' something overwrites it.
    ''' </summary>
    Public LastError As String = String.Empty
    Public ErrorMessage4 As String = String.Empty
    Public TextField11 As String = String.Empty
    Public TextField12 As String = String.Empty
    Public TextField13 As String = String.Empty
    Public TextField14 As String = String.Empty
    Public TextField15 As String = String.Empty
    Public TextField16 As String = String.Empty
    Public TextField17 As String = String.Empty
    Public TextField18 As String = String.Empty
    Public TextField19 As String = String.Empty
    Public TextField20 As String = String.Empty
    Public TextField21 As String = String.Empty
    Public TextField22 As String = String.Empty
    Public TextField23 As String = String.Empty
    Public TextField24 As String = String.Empty
    Public ErrorMessage2 As String = String.Empty
    Public ErrorMessage3 As String = String.Empty
    Public StatusMessage As String = String.Empty
    ''' <summary>
    ''' ReportId is the only string field not set to String.Empty. Its value is the result of
    ''' calling the shown Support method with a fixed argument, evaluated once per instance during
    ''' construction. Whatever that call returns, or any exception it raises, surfaces when the
    ''' object is created.
    ''' </summary>
    Public ReportId As String = Support.IntConstants.c2beea8683b7506330609188e68d03f42(27880)
    ''' <summary>
    ''' Each New DataTable is a separate table with no columns and no rows. Rows.Count is 0 at
    ''' first, and looking up a column by name fails until columns are added or the field is
    ''' replaced by another table, for example one already filled by a data adapter.
    ''' </summary>
    Public DataTable001 As New DataTable
    Public DataTable002 As New DataTable
    Public DataTable003 As New DataTable
    Public DataTable004 As New DataTable
    Public DataTable005 As New DataTable
    Public DataTable006 As New DataTable
    Public DataTable007 As New DataTable
    Public DataTable008 As New DataTable
    Public DataTable009 As New DataTable
    Public DataTable010 As New DataTable
    ''' <summary>
    ''' CategoryTable11 sits among the numbered DataTable fields only by declaration order. No
    ''' initializer here reads another field, so moving a table declaration changes only the order
    ''' in which the empty tables are created, not what any of them holds.
    ''' </summary>
    Public CategoryTable11 As New DataTable
    Public DataTable012 As New DataTable
    Public DataTable013 As New DataTable
    Public DataTable014 As New DataTable
    Public DataTable015 As New DataTable
    Public DataTable016 As New DataTable
    Public DataTable017 As New DataTable
    Public DataTable018 As New DataTable
    Public DataTable019 As New DataTable
    Public DataTable020 As New DataTable
    Public DataTable021 As New DataTable
    Public DataTable022 As New DataTable
    Public DataTable023 As New DataTable
    Public DataTable024 As New DataTable
    Public DataTable025 As New DataTable
    Public DataTable026 As New DataTable
    Public DataTable027 As New DataTable
    Public DataTable028 As New DataTable
    Public DataTable029 As New DataTable
    Public DataTable030 As New DataTable
    Public DataTable031 As New DataTable
    Public DataTable032 As New DataTable
    Public DataTable033 As New DataTable
    Public DataTable034 As New DataTable
    Public DataTable035 As New DataTable
    Public DataTable036 As New DataTable
    Public DataTable037 As New DataTable
    Public DataTable038 As New DataTable
    Public DataTable039 As New DataTable
    Public DataTable040 As New DataTable
    Public DataTable041 As New DataTable
    Public DataTable042 As New DataTable
    Public DataTable043 As New DataTable
    Public DataTable044 As New DataTable
    Public DataTable045 As New DataTable
    Public DataTable046 As New DataTable
    Public DataTable047 As New DataTable
    Public DataTable048 As New DataTable
    Public DataTable049 As New DataTable
    Public DataTable050 As New DataTable
    Public DataTable051 As New DataTable
    Public DataTable052 As New DataTable
    Public DataTable053 As New DataTable
    Public DataTable054 As New DataTable
    Public DataTable055 As New DataTable
    Public DataTable056 As New DataTable
    ''' <summary>
    ''' ActiveTable, ClosedTable, ArchivedTable and ApprovedTable are plain, empty DataTables like
    ''' their neighbours. Nothing in this file links rows between them or gives their names any
    ''' behaviour.
    ''' </summary>
    Public ActiveTable As New DataTable
    Public DataTable058 As New DataTable
    Public ClosedTable As New DataTable
    Public ArchivedTable As New DataTable
    Public DataTable061 As New DataTable
    Public ApprovedTable As New DataTable
    Public DataTable063 As New DataTable
    Public DataTable064 As New DataTable
    Public DataTable065 As New DataTable
    Public DataTable066 As New DataTable
    Public DataTable067 As New DataTable
    ''' <summary>
    ''' The CategoryTable fields are separate named fields, not an array, and their numbers are
    ''' neither consecutive nor sorted. Code must reach each one by its exact name, and no loop over
    ''' an index can visit them. Adding another table means declaring another field.
    ''' </summary>
    Public CategoryTable1 As New DataTable
    Public CategoryTable2 As New DataTable
    Public CategoryTable3 As New DataTable
    Public CategoryTable4 As New DataTable
    Public CategoryTable5 As New DataTable
    Public CategoryTable6 As New DataTable
    Public CategoryTable9 As New DataTable
    Public CategoryTable10 As New DataTable
    Public CategoryTable112 As New DataTable
    Public CategoryTable8 As New DataTable
    ''' <summary>
    ''' Every table is allocated when an instance is constructed, whether or not it is ever filled.
    ''' Creating many instances multiplies that cost by the 241 DataTable fields declared here.
    ''' </summary>
    Public DataTable078 As New DataTable
    Public DataTable079 As New DataTable
    Public DataTable080 As New DataTable
    Public DataTable081 As New DataTable
    Public DataTable082 As New DataTable
    Public DataTable083 As New DataTable
    Public DataTable084 As New DataTable
    Public DataTable085 As New DataTable
    Public DataTable086 As New DataTable
    Public DataTable087 As New DataTable
    Public DataTable088 As New DataTable
    Public DataTable089 As New DataTable
    Public DataTable090 As New DataTable
    Public DataTable091 As New DataTable
    Public DataTable092 As New DataTable
    Public DataTable093 As New DataTable
    Public DataTable094 As New DataTable
    Public DataTable095 As New DataTable
    Public DataTable096 As New DataTable
    Public DataTable097 As New DataTable
    Public DataTable098 As New DataTable
    Public DataTable099 As New DataTable
    Public DataTable100 As New DataTable
    Public DataTable101 As New DataTable
    Public DataTable102 As New DataTable
    Public DataTable103 As New DataTable
    Public DataTable104 As New DataTable
    Public DataTable105 As New DataTable
    Public DataTable106 As New DataTable
    Public DataTable107 As New DataTable
    Public DataTable108 As New DataTable
    Public DataTable109 As New DataTable
    Public DataTable110 As New DataTable
    Public DataTable111 As New DataTable
    Public DataTable112 As New DataTable
    Public DataTable113 As New DataTable
    Public DataTable114 As New DataTable
    Public DataTable115 As New DataTable
    Public DataTable116 As New DataTable
    Public DataTable117 As New DataTable
    Public DataTable118 As New DataTable
    Public DataTable119 As New DataTable
    Public DataTable120 As New DataTable
    Public DataTable121 As New DataTable
    Public DataTable122 As New DataTable
    Public DataTable123 As New DataTable
    Public DataTable124 As New DataTable
    Public DataTable125 As New DataTable
    Public DataTable126 As New DataTable
    Public DataTable127 As New DataTable
    Public DataTable128 As New DataTable
    Public DataTable129 As New DataTable
    Public DataTable130 As New DataTable
    Public DataTable131 As New DataTable
    Public DataTable132 As New DataTable
    Public DataTable133 As New DataTable
    Public DataTable134 As New DataTable
    Public DataTable135 As New DataTable
    Public DataTable136 As New DataTable
    Public DataTable137 As New DataTable
    Public DataTable138 As New DataTable
    Public DataTable139 As New DataTable
    Public DataTable140 As New DataTable
    Public DataTable141 As New DataTable
    Public DataTable142 As New DataTable
    Public DataTable143 As New DataTable
    Public DataTable144 As New DataTable
    Public DataTable145 As New DataTable
    Public DataTable146 As New DataTable
    Public DataTable147 As New DataTable
    Public DataTable148 As New DataTable
    ''' <summary>
    ''' Because these are public reference fields, code that reads a table gets the same object, not
    ''' a copy. Rows it adds or deletes appear through the field, and the reverse also holds.
    ''' DataTable.Copy gives an independent snapshot when one is needed.
    ''' </summary>
    Public DataTable149 As New DataTable
    Public DataTable150 As New DataTable
    Public DataTable151 As New DataTable
    Public DataTable152 As New DataTable
    Public DataTable153 As New DataTable
    Public DataTable154 As New DataTable
    Public DataTable155 As New DataTable
    Public DataTable156 As New DataTable
    Public DataTable157 As New DataTable
    Public DataTable158 As New DataTable
    Public DataTable159 As New DataTable
    Public DataTable160 As New DataTable
    Public DataTable161 As New DataTable
    Public DataTable162 As New DataTable
    Public DataTable163 As New DataTable
    Public DataTable164 As New DataTable
    Public DataTable165 As New DataTable
    Public DataTable166 As New DataTable
    Public DataTable167 As New DataTable
    Public DataTable168 As New DataTable
    Public DataTable169 As New DataTable
    Public DataTable170 As New DataTable
    Public DataTable171 As New DataTable
    Public DataTable172 As New DataTable
    Public DataTable173 As New DataTable
    Public DataTable174 As New DataTable
    Public DataTable175 As New DataTable
    Public DataTable176 As New DataTable
    Public DataTable177 As New DataTable
    Public DataTable178 As New DataTable
    Public DataTable179 As New DataTable
    Public DataTable180 As New DataTable
    Public DataTable181 As New DataTable
    Public DataTable182 As New DataTable
    Public DataTable183 As New DataTable
    Public DataTable184 As New DataTable
    Public DataTable185 As New DataTable
    Public DataTable186 As New DataTable
    Public DataTable187 As New DataTable
    Public DataTable188 As New DataTable
    Public DataTable189 As New DataTable
    ''' <summary>
    ''' Assigning a different table to one of these fields replaces the reference only. Any code
    ''' still holding the earlier table keeps working with that earlier object.
    ''' </summary>
    Public DataTable190 As New DataTable
    Public DataTable191 As New DataTable
    Public DataTable192 As New DataTable
    Public DataTable193 As New DataTable
    Public DataTable194 As New DataTable
    Public DataTable195 As New DataTable
    Public DataTable196 As New DataTable
    Public DataTable197 As New DataTable
    Public DataTable198 As New DataTable
    Public DataTable199 As New DataTable
    Public DataTable200 As New DataTable
    Public DataTable201 As New DataTable
    Public DataTable202 As New DataTable
    Public DataTable203 As New DataTable
    Public DataTable204 As New DataTable
    Public DataTable205 As New DataTable
    Public DataTable206 As New DataTable
    Public DataTable207 As New DataTable
    Public DataTable208 As New DataTable
    Public DataTable209 As New DataTable
    Public DataTable210 As New DataTable
    Public DataTable211 As New DataTable
    Public DataTable212 As New DataTable
    Public DataTable213 As New DataTable
    Public DataTable214 As New DataTable
    Public DataTable215 As New DataTable
    Public DataTable216 As New DataTable
    Public DataTable217 As New DataTable
    Public DataTable218 As New DataTable
    Public DataTable219 As New DataTable
    Public DataTable220 As New DataTable
    Public DataTable221 As New DataTable
    Public DataTable222 As New DataTable
    Public DataTable223 As New DataTable
    Public DataTable224 As New DataTable
    Public DataTable225 As New DataTable
    Public DataTable226 As New DataTable
    Public DataTable227 As New DataTable
    Public DataTable228 As New DataTable
    Public DataTable229 As New DataTable
    Public DataTable230 As New DataTable
    Public DataTable231 As New DataTable
    Public DataTable232 As New DataTable
    Public DataTable233 As New DataTable
    Public DataTable234 As New DataTable
    Public DataTable235 As New DataTable
    Public DataTable236 As New DataTable
    Public DataTable237 As New DataTable
    Public DataTable238 As New DataTable
    Public DataTable239 As New DataTable
    Public DataTable240 As New DataTable
    ''' <summary>
    ''' Each table is independent, so calling Clear or Reset on one, or refilling it, leaves every
    ''' other table's columns and rows as they were.
    ''' </summary>
    Public DataTable241 As New DataTable
End Class
