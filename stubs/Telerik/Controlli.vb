' Stand-in for Telerik UI for WinForms, which is commercial and served by no registry here: plain
' Windows Forms controls with only the members that the project's forms use.

Public Class RadForm
    Inherits Form
    Implements ISupportInitialize

    Public ReadOnly Property RootElement As New RootRadElement

    Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
    End Sub
End Class

Public Class RootRadElement
    Public Property ApplyShapeToControl As Boolean
End Class

Public Class RadButton
    Inherits Button
    Implements ISupportInitialize

    Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
    End Sub
End Class

''' <summary>A button with a caption that shows its associated container under itself and hides it again.</summary>
Public Class RadPopupEditor
    Inherits Button
    Implements ISupportInitialize

    Private Contenitore As RadPopupContainer
    Public ReadOnly Property PopupEditorElement As PopupEditorElement
    Public Property ShowTextBox As Boolean

    Public Sub New()
        PopupEditorElement = New PopupEditorElement(Me)
        TextAlign = ContentAlignment.MiddleLeft
    End Sub

    Public Property AssociatedControl As RadPopupContainer
        Get
            Return Contenitore
        End Get
        Set(ByVal value As RadPopupContainer)
            Contenitore = value
            Contenitore.Visible = False
        End Set
    End Property

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        MyBase.OnClick(e)
        If Contenitore.Visible Then PopupEditorElement.ClosePopup() Else PopupEditorElement.ShowPopup()
    End Sub

    Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
    End Sub
End Class

Public Class PopupEditorElement
    Private ReadOnly Editor As RadPopupEditor

    Friend Sub New(ByVal owner As RadPopupEditor)
        Editor = owner
    End Sub

    Public Sub ShowPopup()
        Dim c = Editor.AssociatedControl
        c.Location = New Point(Editor.Left, Editor.Bottom)
        c.Visible = True
        c.BringToFront()
    End Sub

    Public Sub ClosePopup()
        Editor.AssociatedControl.Visible = False
    End Sub
End Class

Public Class RadPopupContainer
    Inherits UserControl
    Implements ISupportInitialize

    Public ReadOnly Property PanelContainer As New Panel With {.Dock = DockStyle.Fill}

    Public Sub New()
        BorderStyle = BorderStyle.FixedSingle
        Controls.Add(PanelContainer)
    End Sub

    Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
    End Sub
End Class

Public Class RadPageView
    Inherits TabControl
    Implements ISupportInitialize

    Public Property SelectedPage As RadPageViewPage
        Get
            Return SelectedTab
        End Get
        Set(ByVal value As RadPageViewPage)
            SelectedTab = value
        End Set
    End Property

    Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
    End Sub
End Class

Public Class RadPageViewPage
    Inherits TabPage

    Public Property ItemSize As SizeF
End Class

Public Class TableViewDefinition
End Class
