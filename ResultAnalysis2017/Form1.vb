Imports System.Data.OleDb
Imports ResultAnalysis2017.My.Resources

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ' #####################
    '   Globale Variablen
    '
    ' #####################


    '### Alles zu Datenzuweisung ###########
    Dim DT As DataTable
    ''' <summary>
    ''' DT and DA are private to this form and Nothing until assigned. Any method that uses them
    ''' before the assignment throws NullReferenceException.
    ''' </summary>
    Dim DA As OleDbDataAdapter
    ''' <summary>
    ''' FString and FPass start as Nothing. VB comparison with = treats Nothing as equal to an empty
    ''' string, and concatenation with &amp; treats it as no text.
    ''' </summary>
    Dim FString As String
    ''' <summary>The values of FString's placeholders, in their order (SqlParam).</summary>
    Dim FWerte As New List(Of Object)
    Dim FPass As String

    ''' <summary>
    ''' SQL is one field shared by every method of the form, so a method that reads it sees whatever
    ''' the last assignment left there.
    ''' </summary>
    Dim SQL As String
    ''' <summary>
    ''' zeitwahl is 0 until code assigns it, so any branch on its value takes the 0 case first.
    ''' </summary>
    Dim zeitwahl As Integer

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

End Class
