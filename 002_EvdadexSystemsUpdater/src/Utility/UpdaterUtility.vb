' Converts one DataRow of module version columns into a ModuleInformaion value through the Parse
' helpers, trimming every text column except version_update_flg.
Imports Tortalix.Standard.Utilities
Namespace Utility
    Public Class UpdaterUtility
        Public Shared Function GetUpdateSystemVersionData(ByVal row As DataRow) As ModuleInformaion
            Dim data As New ModuleInformaion()
            Try
                data = New ModuleInformaion With {.ManagementId = Parse.ToInteger(row("management_id"), False),
                    .ProgramName = Parse.ToString(row("program_name"), False).Trim(),
                    .ModuleName = Parse.ToString(row("module_name"), False).Trim(),
                    .ModuleVersion = Parse.ToString(row("version"), False).Trim(),
                    .ProgramType = Parse.ToString(row("program_division"), False).Trim(),
                    .ModuleVersionUpdateFlg = Parse.ToString(row("version_update_flg"), False)}
            Catch ex As Exception
                ' A bare Throw lets a missing-column or conversion error reach the caller with its
                ' original stack trace.
                Throw
            End Try
            Return data
        End Function
    End Class
End Namespace
