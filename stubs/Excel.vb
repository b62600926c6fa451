Imports ClosedXML.Excel

''' <summary>
''' Stand-in for Microsoft Excel's COM automation, which this machine does not have. CreateObject
''' ("Excel.Application") finds this class by its ProgId. It has only the members that
''' exportToExcel calls and writes real .xlsx workbooks through ClosedXML. A new workbook has one
''' sheet "Tabelle1", as a German Excel makes it.
''' </summary>
<Runtime.InteropServices.ProgId("Excel.Application")>
Public Class ExcelApplication
    Public ReadOnly Property Workbooks As New ExcelWorkbooks

    Public ReadOnly Property Application As ExcelApplication
        Get
            Return Me
        End Get
    End Property

    ''' <summary>Nothing to end: each workbook is closed on its own.</summary>
    Public Sub Quit()
    End Sub
End Class

Public Class ExcelWorkbooks
    Public Function Add() As ExcelWorkbook
        Dim mappe As New XLWorkbook
        mappe.AddWorksheet("Tabelle1")
        Return New ExcelWorkbook(mappe)
    End Function

    Public Function Open(ByVal datei As String) As ExcelWorkbook
        Return New ExcelWorkbook(New XLWorkbook(datei))
    End Function
End Class

Public Class ExcelWorkbook
    Friend ReadOnly mappe As XLWorkbook

    Friend Sub New(ByVal mappe As XLWorkbook)
        Me.mappe = mappe
    End Sub

    Public ReadOnly Property Worksheets As List(Of ExcelWorksheet)
        Get
            Return mappe.Worksheets.Select(Function(b) New ExcelWorksheet(b)).ToList()
        End Get
    End Property

    Public Sub Save()
        mappe.Save()
    End Sub

    Public Sub SaveAs(ByVal datei As String)
        mappe.SaveAs(datei)
    End Sub

    Public Sub Close(Optional ByVal saveChanges As Boolean = False)
        mappe.Dispose()
    End Sub
End Class

Public Class ExcelWorksheet
    Private ReadOnly blatt As IXLWorksheet

    Friend Sub New(ByVal blatt As IXLWorksheet)
        Me.blatt = blatt
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return blatt.Name
        End Get
    End Property

    Public Function Cells(ByVal row As Integer, ByVal column As Integer) As ExcelRange
        Return New ExcelRange(blatt.Cell(row, column))
    End Function
End Class

Public Class ExcelRange
    Private ReadOnly zelle As IXLCell

    Friend Sub New(ByVal zelle As IXLCell)
        Me.zelle = zelle
    End Sub

    Public WriteOnly Property Value As Object
        Set(ByVal value As Object)
            zelle.Value = value
        End Set
    End Property

    Public ReadOnly Property Font As ExcelFont
        Get
            Return New ExcelFont(zelle.Style.Font)
        End Get
    End Property
End Class

Public Class ExcelFont
    Private ReadOnly schrift As IXLFont

    Friend Sub New(ByVal schrift As IXLFont)
        Me.schrift = schrift
    End Sub

    Public WriteOnly Property Bold As Boolean
        Set(ByVal value As Boolean)
            schrift.Bold = value
        End Set
    End Property

    Public WriteOnly Property Name As String
        Set(ByVal value As String)
            schrift.FontName = value
        End Set
    End Property

    Public WriteOnly Property Size As Double
        Set(ByVal value As Double)
            schrift.FontSize = value
        End Set
    End Property
End Class
