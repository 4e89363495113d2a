' Data operator that adds no members to DataOperator; its four Friend constructors pass nothing, a
' connection name, a connection-settings entry or an existing operator to the base.
Imports System.Configuration
Imports Tortalix.Standard.BaseClass.DataOperation

Namespace DataOperators

    Public Class C0080DataOperator
        Inherits DataOperator

        Friend Sub New()

        End Sub

        Friend Sub New(ByVal connectionName As String)
            MyBase.New(connectionName)
        End Sub

        Friend Sub New(ByVal config As ConnectionStringSettings)
            MyBase.New(config)
        End Sub

        Friend Sub New(ByVal source As DataOperator)
            MyBase.New(source)
        End Sub

    End Class

End Namespace
