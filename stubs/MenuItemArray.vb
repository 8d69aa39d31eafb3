' Stand-in for Microsoft.VisualBasic.Compatibility.VB6.MenuItemArray, from the VB6 compatibility
' library, which cannot be had here: it joins menu items into one array whose Click and Popup
' events are raised with the item as sender, and tells each item's index.
Imports System.ComponentModel

Namespace Global.Microsoft.VisualBasic.Compatibility.VB6
    Public Class MenuItemArray
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly indexes As New Dictionary(Of MenuItem, Short)

        Public Event Click As EventHandler
        Public Event Popup As EventHandler

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub SetIndex(item As MenuItem, index As Short)
            If Not indexes.ContainsKey(item) Then
                AddHandler item.Click, Sub(sender, e) RaiseEvent Click(sender, e)
                AddHandler item.Popup, Sub(sender, e) RaiseEvent Popup(sender, e)
            End If
            indexes(item) = index
        End Sub

        Public Function GetIndex(item As MenuItem) As Short
            Return indexes(item)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
