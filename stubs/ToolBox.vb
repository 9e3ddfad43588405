' Stand-in for the maker's helper library ToolBox, which no registry serves. Written from
' the program's calls only: the property grid helpers and the exception text helper.
Imports System.Drawing

Namespace ToolBox

    Public Module Common

        Public Enum eBowserStyle
            Standard
            Expandable
            ComboBox
            Description
            bsPlusMinusPlus
            bsText
            NoBrowser
        End Enum

        ''' <summary>Base of the models shown in a grid: the texts of their grid entry.</summary>
        Public Class PGridDesciption
            <Browsable(False), Xml.Serialization.XmlIgnore()> Public Property Category As String = ""
            <Browsable(False), Xml.Serialization.XmlIgnore()> Public Property Name As String = ""
            <Browsable(False), Xml.Serialization.XmlIgnore()> Public Property Description As String = ""
        End Class

        ''' <summary>Empties the grid and sets its font.</summary>
        Public Sub initPGrid(ByVal grid As PropertyGridEx.PropertyGridEx, ByVal font As Font)
            grid.Item.Clear()
            grid.Font = font
            grid.PropertySort = PropertySort.Categorized
            grid.ShowItems()
        End Sub

        ''' <summary>One entry for the whole object, expanding into its browsable properties.</summary>
        Public Sub AddClass2PGrid(ByVal obj As Object, ByVal grid As PropertyGridEx.PropertyGridEx, ByVal category As String, ByVal name As String, ByVal description As String,
                                  ByVal visible As Boolean, ByVal isReadOnly As Boolean, ByVal refreshAll As Boolean, ByVal style As eBowserStyle)
            AddEntry(grid, New PropertyGridEx.CustomProperty With {.Target = obj, .Category = category, .Name = name, .Description = description,
                                                                    .Visible = visible, .IsReadOnly = isReadOnly, .RefreshAll = refreshAll})
        End Sub

        ''' <summary>One entry for the property propertyName of obj, read and written through to obj.</summary>
        Public Sub AddProperty2PGrid(ByVal obj As Object, ByVal propertyName As String, ByVal grid As PropertyGridEx.PropertyGridEx, ByVal category As String, ByVal name As String, ByVal description As String,
                                     ByVal visible As Boolean, ByVal isReadOnly As Boolean, ByVal refreshAll As Boolean, ByVal style As eBowserStyle)
            AddEntry(grid, New PropertyGridEx.CustomProperty With {.Target = obj, .PropertyName = propertyName, .Category = category, .Name = name, .Description = description,
                                                                    .Visible = visible, .IsReadOnly = isReadOnly, .RefreshAll = refreshAll})
        End Sub

        Private Sub AddEntry(ByVal grid As PropertyGridEx.PropertyGridEx, ByVal entry As PropertyGridEx.CustomProperty)
            grid.Item.Add(entry)
            grid.ShowItems()
        End Sub
    End Module

    Public Module ErrorHandling
        ''' <summary>The exception's message followed by those of its inner exceptions.</summary>
        Public Function parseExceptionMsgAsString(ByVal ex As Exception) As String
            Dim messages As New List(Of String)
            While ex IsNot Nothing
                messages.Add(ex.Message)
                ex = ex.InnerException
            End While
            Return String.Join(Environment.NewLine, messages)
        End Function
    End Module
End Namespace
