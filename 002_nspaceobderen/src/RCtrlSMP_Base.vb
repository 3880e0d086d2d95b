''' <summary>
''' Layout shared by the report option controls: a label with the channel or feature name, then
''' one check box per flag field of the control (the field name is the box's Tag). A click on a
''' box writes its flag; UpdateUIfromVar shows the flags in the boxes.
''' </summary>
Public MustInherit Class RCtrlSMP_Base
    Inherits UserControl

    Protected lblName As New Label
    Private lChk As New List(Of CheckBox)

    ''' <summary>
    ''' Lays out the label and the check boxes: Flags are field names, Captions their box texts.
    ''' </summary>
    Protected Sub BuildUI(ByVal h As Integer, ByVal Flags() As String, ByVal Captions() As String)
        Font = New Font(Font.FontFamily, 7.0!)
        Margin = Padding.Empty
        lblName.SetBounds(0, 0, 140, h)
        Controls.Add(lblName)
        For i As Integer = 0 To Flags.Length - 1
            Dim chk As New CheckBox With {.Tag = Flags(i), .Text = Captions(i)}
            chk.SetBounds(140 + 72 * i, 0, 72, 16)
            AddHandler chk.CheckedChanged, Sub(s As Object, e As EventArgs) Me.GetType().GetField(CStr(s.Tag)).SetValue(Me, CType(s, CheckBox).Checked)
            Controls.Add(chk)
            lChk.Add(chk)
        Next
        Size = New Size(140 + 72 * Flags.Length, h)
        UpdateUIfromVar()
    End Sub

    ''' <summary>
    ''' The feature named on the label (the feature controls show it).
    ''' </summary>
    Public Property FeatureName As String
        Get
            Return lblName.Text
        End Get
        Set(value As String)
            lblName.Text = value
        End Set
    End Property

    Public Sub UpdateUIfromVar()
        For Each chk As CheckBox In lChk
            chk.Checked = CBool(Me.GetType().GetField(CStr(chk.Tag)).GetValue(Me))
        Next
    End Sub

End Class
