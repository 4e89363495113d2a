' Stand-in for the maker's framework Tortalix.Standard (not the real library):
' BaseClass.Entities.ApplicationEntity(Of T), the base of the entities, with a deep copy.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Namespace Tortalix.Standard.BaseClass.Entities

    <Serializable()>
    Public MustInherit Class ApplicationEntity(Of T As ApplicationEntity(Of T))

        ''' <summary>このインスタンスの完全な複製 (参照先も複製) を作ります. 派生クラスは Serializable であること.</summary>
        Public Function DeepCopy() As T
            Using stream As New MemoryStream
                Dim formatter As New BinaryFormatter
                formatter.Serialize(stream, Me)
                stream.Position = 0
                Return DirectCast(formatter.Deserialize(stream), T)
            End Using
        End Function

    End Class

End Namespace
