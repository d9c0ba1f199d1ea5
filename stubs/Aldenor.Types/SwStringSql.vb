' Stands in for the maker's module that makes SwString's SQL helpers callable unqualified in files
' that import only the namespace Aldenor.Types (frmOptions.6, frmToolsLicenseAccountReports).
' SwString itself cannot be a module: its IIf would clash with Visual Basic's IIf there.
Namespace Aldenor.Types

    Public Module SwStringSql

        Public Function StrSql(ByVal strValue As String) As String
            Return SwString.StrSql(strValue)
        End Function

        Public Function StrSqlParam(ByVal strValue As String, ByVal intMaxLength As Integer, ByVal blnLast As Boolean) As String
            Return SwString.StrSqlParam(strValue, intMaxLength, blnLast)
        End Function

        Public Function StrSqlDate(ByVal dtValue As Date, ByVal blnDateOnly As Boolean) As String
            Return SwString.StrSqlDate(dtValue, blnDateOnly)
        End Function

        Public Function StrSqlErrorMsg(ByVal strCaption As String, ByVal strError As String, ByVal strSql As String) As String
            Return SwString.StrSqlErrorMsg(strCaption, strError, strSql)
        End Function

    End Module

End Namespace
