' Stand-in for Microsoft Excel, a host program that can't be had here. CreateObject("Excel.Application")
' finds this class by its ProgId. It holds only what MicrosoftExcel.CreateBook calls: Workbooks.Add,
' Worksheets(index), Cells(row, column) set, the sheet's Application and Visible. When it is made
' visible it shows what it holds: each row of each sheet goes to standard output, cells separated by tabs.
Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.Runtime.InteropServices

<ProgId("Excel.Application")>
Public Class ExcelApplication

    Private ReadOnly mwbsBooks As New ExcelWorkbooks(Me)

    Public ReadOnly Property Workbooks() As ExcelWorkbooks
        Get
            Return mwbsBooks
        End Get
    End Property

    Public WriteOnly Property Visible() As Boolean
        Set(ByVal Value As Boolean)
            If Value Then
                For Each wbkBook As ExcelWorkbook In mwbsBooks.mlstBooks
                    For Each wshSheet As ExcelWorksheet In wbkBook.mdicSheets.Values
                        wshSheet.WriteTo(Console.Out)
                    Next
                Next
                Console.Out.Flush()
            End If
        End Set
    End Property

End Class

Public Class ExcelWorkbooks

    Friend ReadOnly mlstBooks As New List(Of ExcelWorkbook)
    Private ReadOnly mappApplication As ExcelApplication

    Friend Sub New(ByVal appApplication As ExcelApplication)
        mappApplication = appApplication
    End Sub

    Public Function Add() As ExcelWorkbook
        Dim wbkBook As New ExcelWorkbook(mappApplication)
        mlstBooks.Add(wbkBook)
        Return wbkBook
    End Function

End Class

Public Class ExcelWorkbook

    Friend ReadOnly mdicSheets As New SortedDictionary(Of Integer, ExcelWorksheet)
    Private ReadOnly mappApplication As ExcelApplication

    Friend Sub New(ByVal appApplication As ExcelApplication)
        mappApplication = appApplication
    End Sub

    Public Function Worksheets(ByVal index As Integer) As ExcelWorksheet
        If Not mdicSheets.ContainsKey(index) Then
            mdicSheets.Add(index, New ExcelWorksheet(mappApplication))
        End If
        Return mdicSheets(index)
    End Function

End Class

Public Class ExcelWorksheet

    ' Cells by row, then by column; both count from 1.
    Private ReadOnly mdicRows As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, Object))
    Private ReadOnly mappApplication As ExcelApplication

    Friend Sub New(ByVal appApplication As ExcelApplication)
        mappApplication = appApplication
    End Sub

    Public ReadOnly Property Application() As ExcelApplication
        Get
            Return mappApplication
        End Get
    End Property

    Public WriteOnly Property Cells(ByVal row As Integer, ByVal column As Integer) As Object
        Set(ByVal Value As Object)
            If Not mdicRows.ContainsKey(row) Then
                mdicRows.Add(row, New SortedDictionary(Of Integer, Object))
            End If
            mdicRows(row)(column) = Value
        End Set
    End Property

    ''' <summary>Writes each row from 1 to the last one used, its cells from column 1, tab-separated.</summary>
    Friend Sub WriteTo(ByVal twrOut As IO.TextWriter)
        If mdicRows.Count = 0 Then Exit Sub
        Dim intLastRow As Integer = mdicRows.Keys.Max()
        For intRow As Integer = 1 To intLastRow
            Dim lstCells As New List(Of String)
            If mdicRows.ContainsKey(intRow) Then
                For intColumn As Integer = 1 To mdicRows(intRow).Keys.Max()
                    Dim objValue As Object = Nothing
                    mdicRows(intRow).TryGetValue(intColumn, objValue)
                    lstCells.Add(Convert.ToString(objValue))
                Next
            End If
            twrOut.WriteLine(String.Join(vbTab, lstCells))
        Next
    End Sub

End Class
