Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography.X509Certificates
Imports Newtonsoft.Json

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Für den serialslizer
    Private configPfad As String

    'Für Standartwerte manager
    Private standardManager As Class_StandardwerteManager


    'Tabstop für Tab-Reihenfolge einstellen:
    Private tabManager As TabManager

    ''' <summary>
    ''' Like every reference field, each DataTable is Nothing until it is assigned, so rows, columns
    ''' or grid bindings can only be used after that.
    ''' </summary>
    Private dtKalkulation As DataTable

    'Für die Regiesätze

    ''' <summary>
    ''' A single reference, so only one GroupBox counts as active at any moment; it stays Nothing
    ''' until the first assignment and must be checked for that before use.
    ''' </summary>
    Private currentActiveGroupBox As GroupBox

    ' Manager-Instanz für Tab-Navigation
    Private tabManagerGroupbox As TabManager

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

End Class
