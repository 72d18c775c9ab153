' Stand-in for the suite's table classes (one class per master table of the retail database).
' Each keeps the connection and the common object the program hands it, and only the look-ups
' that the program calls, run against the PostgreSQL stand-in (stubs/db/mate.sql).
Imports Npgsql

Namespace clsTable
    ''' <summary>
    ''' What every table class holds: the connection and the common database object.
    ''' </summary>
    Public MustInherit Class mclsTableBase
        Public mcnnMate As NpgsqlConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKaisya As Integer

        ''' <summary>
        ''' Runs a query with its values as parameters (@p0, @p1, …) into a new DataTable.
        ''' </summary>
        Protected Function fncSelect(ByVal strSQL As String, ByVal ParamArray aryValue() As Object) As DataTable
            Dim dtb As New DataTable
            Using cmd As New NpgsqlCommand(strSQL, mcnnMate)
                For i As Integer = 0 To aryValue.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, aryValue(i))
                Next
                Using da As New NpgsqlDataAdapter(cmd)
                    da.Fill(dtb)
                End Using
            End Using
            Return dtb
        End Function

        ''' <summary>
        ''' The name of a code from a master table, "" when it is unknown.
        ''' </summary>
        Protected Function fnc名称(ByVal strTable As String, ByVal strKey As String, ByVal lngCd As Long) As String
            Dim dtb As DataTable = fncSelect("SELECT name FROM " & strTable & " WHERE " & strKey & " = @p0", lngCd)
            If dtb.Rows.Count = 0 Then Return ""
            Return CStr(dtb.Rows(0)(0))
        End Function
    End Class
End Namespace

Namespace clsTenpo
    Public Class mclsTenpo
        Inherits clsTable.mclsTableBase
        Public Function fnc名称_get(ByVal intCd As Integer) As String
            Return fnc名称("tenpo", "tenpo", intCd)
        End Function
    End Class
End Namespace

Namespace clsSiire
    Public Class mclsSiire
        Inherits clsTable.mclsTableBase
        Public Function fnc名称_get(ByVal intCd As Integer) As String
            Return fnc名称("siire", "siire", intCd)
        End Function
    End Class
End Namespace

Namespace clsMaker
    Public Class mclsMaker
        Inherits clsTable.mclsTableBase
        Public Function fnc名称_get(ByVal intCd As Integer) As String
            Return fnc名称("maker", "maker", intCd)
        End Function
    End Class
End Namespace

Namespace clsBunri
    Public Class mclsBunri
        Inherits clsTable.mclsTableBase
        Public Function fnc名称_get(ByVal intCd As Integer) As String
            Return fnc名称("bunri", "bunri", intCd)
        End Function
    End Class
End Namespace

Namespace clsBumon
    Public Class mclsBumon
        Inherits clsTable.mclsTableBase
        ''' <summary>
        ''' Adds each department of the company with its name and group (分類) to the given table,
        ''' whose columns BUMON, NAME and GRUP the caller has made.
        ''' </summary>
        Public Function FncBUMON_DataTable_CdNameGroup_Get(ByVal dtb As DataTable) As Boolean
            Try
                For Each Row As DataRow In fncSelect("SELECT bumon, name, grup FROM bumon WHERE kaisya = @p0 ORDER BY bumon", mintKaisya).Rows
                    Dim RowNew As DataRow = dtb.NewRow
                    RowNew("BUMON") = Row("bumon")
                    RowNew("NAME") = Row("name")
                    RowNew("GRUP") = Row("grup")
                    dtb.Rows.Add(RowNew)
                Next
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class
End Namespace

Namespace clsEoscd
    Public Class mclsEoscd
        Inherits clsTable.mclsTableBase
        ''' <summary>
        ''' Fills TENPO, JAN, SIIRE and EOSCD of every EOS code of the company, by store and JAN.
        ''' </summary>
        Public Function fncSQL_DataTable_Index_Get(ByRef dtb As DataTable) As Boolean
            Try
                dtb = fncSelect("SELECT tenpo AS ""TENPO"", jan AS ""JAN"", siire AS ""SIIRE"", eoscd AS ""EOSCD"" FROM eoscd WHERE kaisya = @p0 ORDER BY tenpo, jan", mintKaisya)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class
End Namespace

Namespace clsSNAME
    Public Class mclsSNAME
        Inherits clsTable.mclsTableBase
        Public Structure udtSNAME
            Public mintKAISYA As Integer
            Public mintMAIN As Integer
            Public mlngSUB As Long
            Public mdecVALUE1 As Decimal
        End Structure
        Public mudtSNAME(0) As udtSNAME

        ''' <summary>
        ''' Reads VALUE1 of the setting KAISYA/MAIN/SUB of mudtSNAME(0); False when it is not there.
        ''' </summary>
        Public Function fncその他名_get() As Boolean
            Try
                With mudtSNAME(0)
                    Dim dtb As DataTable = fncSelect("SELECT value1 FROM sname WHERE kaisya = @p0 AND main = @p1 AND sub = @p2", .mintKAISYA, .mintMAIN, .mlngSUB)
                    If dtb.Rows.Count = 0 Then Return False
                    .mdecVALUE1 = CDec(dtb.Rows(0)(0))
                End With
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class
End Namespace

Namespace clsSystm
    Public Class mclsSystm
        Inherits clsTable.mclsTableBase
        Public Structure udtSYSTM
            Public mintKAISYA As Integer
            Public mintHAJIME As Integer
            Public mintSIME As Integer
        End Structure
        Public mudtSYSTM(0) As udtSYSTM

        Public Sub subシステム_Clear_All()
            mudtSYSTM(0) = New udtSYSTM
        End Sub

        ''' <summary>
        ''' Reads the fiscal start month (HAJIME) and the closing day (SIME) of the company.
        ''' </summary>
        Public Function fncシステム_get() As Boolean
            Try
                Dim dtb As DataTable = fncSelect("SELECT hajime, sime FROM systm WHERE kaisya = @p0", mudtSYSTM(0).mintKAISYA)
                If dtb.Rows.Count = 0 Then Return False
                mudtSYSTM(0).mintHAJIME = CInt(dtb.Rows(0)("hajime"))
                mudtSYSTM(0).mintSIME = CInt(dtb.Rows(0)("sime"))
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class
End Namespace

Namespace clsSyohn
    Public Class mclsSyohn
        Inherits clsTable.mclsTableBase
        Public mintSyohnTenpoLock As Integer
    End Class
End Namespace

Namespace clsDbnri
    Public Class mclsDbnri
        Inherits clsTable.mclsTableBase
    End Class
End Namespace

Namespace clsTanto
    Public Class mclsTanto
        Inherits clsTable.mclsTableBase
    End Class
End Namespace

Namespace clsKmf
    Public Class mclsKmf
        Inherits clsTable.mclsTableBase
    End Class
End Namespace

Namespace clsClass
    Public Class mclsClass
        Inherits clsTable.mclsTableBase
    End Class
End Namespace

Namespace clsRegmf
    Public Class mclsRegmf
        Inherits clsTable.mclsTableBase
    End Class
End Namespace

Namespace FrmMs_Get
    ''' <summary>
    ''' Stand-in for the suite's master search screen; the program only hands it the connection.
    ''' </summary>
    Public Class mFrmMs_Get
        Public mcnnMate As NpgsqlConnection
    End Class
End Namespace
