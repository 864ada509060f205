' Stand-in for Microsoft.WindowsCE.Forms (the .NET Compact Framework's soft-keyboard InputPanel).
' Here there is no soft keyboard: the component only keeps the Enabled flag the forms set when a
' text box gains or loses focus.

Imports System.ComponentModel

Namespace Microsoft.WindowsCE.Forms

    Public Class InputPanel
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>Whether the soft keyboard would be shown.</summary>
        Public Property Enabled As Boolean
    End Class

End Namespace
