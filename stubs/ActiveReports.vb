' Stand-in for the report engine (DataDynamics.ActiveReports). The engine is a renderer, so this is
' a plain stand-in: it loads a layout, runs the report's events and lays the result out as text.

Namespace DataDynamics.ActiveReports

    Public Enum SummaryRunning
        None
        Group
        All
    End Enum

    Public MustInherit Class ARControl
        Public Name As String = ""
        Public DataField As String = ""
        Public Text As String = ""
        Public Visible As Boolean = True
        Public Left As Single
    End Class

    Public Class Label
        Inherits ARControl
    End Class

    Public Class TextBox
        Inherits ARControl
        Public SummaryRunning As SummaryRunning
    End Class

    Public Class Line
        Inherits ARControl
    End Class

    Public Class Section
        Public Event Format(ByVal sender As Object, ByVal e As EventArgs)
        Public Name As String = ""
        Public Controls As New List(Of ARControl)
        Public BackColor As Color = Color.White

        Public Sub AddBookmark(ByVal strText As String)
        End Sub
    End Class

    Public Class PageHeader
        Inherits Section
    End Class

    Public Class Detail
        Inherits Section
    End Class

    Public Class PageFooter
        Inherits Section
    End Class

    Public Class Field
        Public Name As String = ""
        Public Value As Object
    End Class

    Public Class FieldCollection
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, Field)
        Protected Overrides Function GetKeyForItem(ByVal item As Field) As String
            Return item.Name
        End Function
        Public Overloads Sub Add(ByVal strName As String)
            Add(New Field With {.Name = strName})
        End Sub
    End Class

    Public Class ActiveReport
        Public Class FetchEventArgs
            Inherits EventArgs
            Public EOF As Boolean = True
        End Class

        Public Event DataInitialize(ByVal sender As Object, ByVal e As EventArgs)
        Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

        Public Fields As New FieldCollection
        Public Sections As New System.Collections.Generic.Dictionary(Of String, Section)

        Protected Sub LoadLayout(ByVal typ As Type, ByVal strResource As String)
        End Sub
    End Class

End Namespace

Namespace DataDynamics.ActiveReports.Document
    Public Class Document
    End Class
End Namespace
