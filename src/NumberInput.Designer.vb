<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NumberInput
    Inherits System.Windows.Forms.TextBox

#Region "오버라이딩"
    Public Sub New()
        Me.InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso Not components Is Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    'Windows Form 디자이너를 사용하여 수정할 수 있습니다.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        ' 
        ' NumberInput
        ' 
        Me.AcceptsReturn = True
        Me.AcceptsTab = True
        Me.MaxLength = 12
        Me.Size = New System.Drawing.Size(150, 21)
        Me.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ResumeLayout(False)
    End Sub
#End Region

End Class
