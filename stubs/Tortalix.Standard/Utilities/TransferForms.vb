' Stand-in for the maker's framework Tortalix.Standard (not the real library):
' Utilities.TransferForms, opens a screen with its data (InitializeData) and, for a dialog,
' gives back what the screen left in TransferData.
Imports System.Reflection
Imports Tortalix.Standard.BaseClass.Forms

Namespace Tortalix.Standard.Utilities

    Public NotInheritable Class TransferForms

        Private Sub New()
        End Sub

        ''' <summary>メイン画面を生成し、初期データを設定して返します (表示はアプリケーションが行います).</summary>
        Public Shared Function InitialzieMainForm(formType As Type, initializeData As Object) As Form
            Return CreateForm(formType, initializeData)
        End Function

        ''' <summary>
        ''' 画面を開きます. hideOwner が True のとき、開いた画面を閉じるまで呼び出し元の画面を隠します.
        ''' </summary>
        Public Shared Sub Open(formType As Type, initializeData As Object, owner As Form, hideOwner As Boolean)
            Dim form As Form = CreateForm(formType, initializeData)
            If hideOwner AndAlso owner IsNot Nothing Then
                AddHandler form.FormClosed, Sub(sender As Object, e As FormClosedEventArgs)
                                                If Not owner.IsDisposed Then
                                                    owner.Show()
                                                    owner.Activate()
                                                End If
                                            End Sub
                form.StartPosition = FormStartPosition.CenterScreen
                form.Show()
                owner.Hide()
            Else
                form.Show(owner)
            End If
        End Sub

        ''' <summary>
        ''' 画面をダイアログで開き、閉じたときの TransferData を returnData に返します.
        ''' hideOwner が True のとき、閉じるまで呼び出し元の画面を隠します.
        ''' </summary>
        Public Shared Function OpenDialog(formType As Type, sendData As Object, ByRef returnData As Object, owner As Form, hideOwner As Boolean) As DialogResult
            Dim result As DialogResult
            Using form As Form = CreateForm(formType, sendData)
                If hideOwner AndAlso owner IsNot Nothing Then
                    owner.Hide()
                End If
                Try
                    result = If(owner Is Nothing, form.ShowDialog(), form.ShowDialog(owner))
                Finally
                    If hideOwner AndAlso owner IsNot Nothing AndAlso Not owner.IsDisposed Then
                        owner.Show()
                    End If
                End Try
                returnData = GetTransferData(form)
            End Using
            Return result
        End Function

        Private Shared Function CreateForm(formType As Type, initializeData As Object) As Form
            If formType Is Nothing Then
                Throw New ArgumentNullException(NameOf(formType))
            End If
            Dim form As Form = DirectCast(Activator.CreateInstance(formType), Form)
            If TypeOf form Is ApplicationForm Then
                DirectCast(form, ApplicationForm).InitializeData = initializeData
            Else
                ' A screen that does not derive from ApplicationForm may still hold the property.
                Dim member As PropertyInfo = formType.GetProperty("InitializeData")
                If member IsNot Nothing AndAlso member.CanWrite Then member.SetValue(form, initializeData)
            End If
            Return form
        End Function

        Private Shared Function GetTransferData(form As Form) As Object
            If TypeOf form Is ApplicationForm Then
                Return DirectCast(form, ApplicationForm).TransferData
            End If
            Dim member As PropertyInfo = form.GetType().GetProperty("TransferData")
            Return If(member IsNot Nothing AndAlso member.CanRead, member.GetValue(form), Nothing)
        End Function

    End Class

End Namespace
