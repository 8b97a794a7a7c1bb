' Stand-in for ComponentFactory.Krypton.Toolkit, which is not served here: a plain Windows Forms
' Button whose Values.Text is the button's text, as the designer files set it.
Namespace ComponentFactory.Krypton.Toolkit

    Public Class KryptonButton
        Inherits Button

        Public ReadOnly Property Values As ButtonValues

        Public Sub New()
            Values = New ButtonValues(Me)
        End Sub
    End Class

    Public Class ButtonValues
        Private ReadOnly owner As Control

        Public Sub New(ByVal owner As Control)
            Me.owner = owner
        End Sub

        Public Property Text As String
            Get
                Return owner.Text
            End Get
            Set(ByVal value As String)
                owner.Text = value
            End Set
        End Property
    End Class
End Namespace
