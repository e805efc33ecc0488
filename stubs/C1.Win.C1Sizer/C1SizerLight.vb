' Stand-in for ComponentOne's C1SizerLight, which no registry here serves. It holds only what the
' form designers call: a form set to auto-resize scales its controls' bounds and fonts with its
' client size, from the layout it had when it loaded. Mono scales a form to its fonts after EndInit,
' so that is the first layout that holds.
Namespace C1.Win.C1Sizer
    Public Class C1SizerLight
        Inherits System.ComponentModel.Component
        Implements System.ComponentModel.ISupportInitialize

        Dim mForm As Form
        Dim mBaseSize As Size
        Dim mBase As New Dictionary(Of Control, Rectangle)
        Dim msRatio As Single = 1

        Public Sub New(ByVal pContainer As System.ComponentModel.IContainer)
            pContainer.Add(Me)
        End Sub

        Public Sub SetAutoResize(ByVal pControl As Control, ByVal pbValue As Boolean)
            If pbValue Then mForm = TryCast(pControl, Form) Else mForm = Nothing
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            If mForm Is Nothing Then Exit Sub
            AddHandler mForm.Load, AddressOf Form_Load
            AddHandler mForm.ClientSizeChanged, AddressOf Form_ClientSizeChanged
        End Sub

        ' Records the form's layout, which its size is followed from.
        Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs)
            mBaseSize = mForm.ClientSize
            SaveBounds(mForm)
        End Sub

        Private Sub SaveBounds(ByVal pParent As Control)
            For Each cCtl As Control In pParent.Controls
                mBase(cCtl) = cCtl.Bounds
                SaveBounds(cCtl)
            Next
        End Sub

        Private Sub Form_ClientSizeChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mBaseSize.IsEmpty Or mForm.ClientSize.Width = 0 Or mForm.ClientSize.Height = 0 Then Exit Sub
            Dim sX As Single = CSng(mForm.ClientSize.Width / mBaseSize.Width)
            Dim sY As Single = CSng(mForm.ClientSize.Height / mBaseSize.Height)
            Dim sFont As Single = Math.Min(sX, sY) / msRatio
            msRatio = Math.Min(sX, sY)
            ' A font taken from a parent inside the form follows that parent, so it is not scaled
            ' again; a font that the code set since keeps its size relative to the form.
            Dim lScale As New List(Of Control)
            For Each cCtl As Control In mBase.Keys
                If cCtl.Parent Is mForm OrElse cCtl.Font IsNot cCtl.Parent.Font Then lScale.Add(cCtl)
            Next
            mForm.SuspendLayout()
            For Each cCtl As Control In lScale
                cCtl.Font = New Font(cCtl.Font.FontFamily, cCtl.Font.Size * sFont, cCtl.Font.Style, cCtl.Font.Unit)
            Next
            For Each kv As KeyValuePair(Of Control, Rectangle) In mBase
                kv.Key.Bounds = New Rectangle(CInt(kv.Value.X * sX), CInt(kv.Value.Y * sY), CInt(kv.Value.Width * sX), CInt(kv.Value.Height * sY))
            Next
            mForm.ResumeLayout()
        End Sub
    End Class
End Namespace
