' Holds the main form's shared state: the application version, two OLE DB adapter, table and view
' sets, a row reference, mission name lists for two games and an untyped list. The constructor
' builds the designer controls, and Dispose releases designer components before the base form.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Environment
Imports System.ComponentModel
Imports WMPLib


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private ver As String = My.Application.Info.Version.ToString
    Private FMDA As OleDbDataAdapter
    Private FMDT As DataTable
    Private FMDV As DataView
    Private DLDA As OleDbDataAdapter
    Private DLDT As DataTable
    Private DLDV As DataView
    Private DLDR As DataRow
    ''' <summary>
    ''' Each entry's number prefix equals its array index, so index 0 is the default entry and 16 is
    ''' the last of 17.
    ''' </summary>
    Private T1OriginalMissions() As String = New String() {"0 - (Default)", _
            "1 - Lord Bafford's Manor", _
            "2 - Break from Cragscleft Prison", _
            "3 - Down in the Bonehoard", _
            "4 - Assassins", _
            "5 - Thieves Guild", _
            "6 - The Sword", _
            "7 - The Haunted Cathedral", _
            "8 - The Mage Towers", _
            "9 - The Lost City", _
            "10 - Song of the Caverns", _
            "11 - Undercover", _
            "12 - Return to the Cathedral", _
            "13 - Escape!", _
            "14 - Strange Bedfellows", _
            "15 - Into the Maw of Chaos", _
            "16 - Blooper Reel"}

    ''' <summary>
    ''' Same index-equals-prefix layout as the first list, but with 16 entries, 0 through 15.
    ''' </summary>
    Private T2OriginalMissions() As String = New String() {"0 - (Default)", _
            "1 - Running Interference", _
            "2 - Shipping ... and Receiving", _
            "3 - Framed", _
            "4 - Ambush!", _
            "5 - Eavesdropping", _
            "6 - First City Bank and Trust", _
            "7 - Blackmail", _
            "8 - Trace the Courier", _
            "9 - Trail of Blood", _
            "10 - Life of the Party", _
            "11 - Precious Cargo", _
            "12 - Kidnap", _
            "13 - Casing the Joint", _
            "14 - Masks", _
            "15 - Sabotage at Soulforge"}

    ''' <summary>
    ''' ArrayList stores items as Object, so readers must cast them back.
    ''' </summary>
    Private fiArrayList As New ArrayList

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, so managed components are left
        ' alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
