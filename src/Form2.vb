''' <summary>
''' Builds the designer's controls, then sets Label2 to "Version " followed by the running
''' assembly's version.
''' </summary>
Public Class Form2
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'バージョンはアセンブリから取得する
        Label2.Text = "Version " + System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()

    End Sub

End Class
