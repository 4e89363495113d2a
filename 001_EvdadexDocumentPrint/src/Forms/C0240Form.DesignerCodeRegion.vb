Namespace Forms
Partial Public Class C0240Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm
#Region " Windows フォーム デザイナーで生成されたコード "

#End Region

End Class
End Namespace
