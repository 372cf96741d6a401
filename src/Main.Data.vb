' Holds the main form's construction, disposal and shared state. The constructor builds the
' designer controls and Dispose releases them, while public fields keep strings, flags and
' Short-keyed dictionaries (players, doubles, groups, teams, clubs, tables, types, per-group HTML)
' for other members of the class to read and fill.
Imports System.Data.SqlClient
Imports WinSCP
Imports System.Web.UI.WebControls
Imports System.Collections.Generic
Imports System.Math
Imports System.Security.Cryptography
Imports System.IO.Compression
Imports HtmlAgilityPack

Partial Public Class Main
    Inherits Form

    ''' <summary>
    ''' InitializeComponent creates the designer controls and the components container that Dispose
    ''' later frees.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base Dispose run even if freeing components throws.
        Try
            ' Components are freed only when disposing is True, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Public HTML_CLASSES As String = ""
    Public HTML_ACTIVE_TABLES As String = ""
    Public HTML_TITLE As String = ""
    Public FTP_PATH As String = ""
    Public CLICKTTID As String = ""
    Public UploadOK As Boolean = False
    Public GenerateOK As Boolean = False
    Public IsVerbandsturnier As Short = 0
    Public IsUrkundenPHP As Boolean = False
    Public FTP_False As Short = 0
    Public IsPlaygroups As Boolean = True
    Public DelTurniereOK As Boolean = False
    Public DelTurnierePW As String = ""
    Public FileHashes As New Dictionary(Of String, String)
    ''' <summary>
    ''' Each dictionary is keyed by Short (-32768 to 32767), and calling Add with a key already
    ''' present throws.
    ''' </summary>
    Public AllPlayers As New Dictionary(Of Short, Spieler)
    Public AllDoubles As New Dictionary(Of Short, Doppel)
    Public AllKindes As New Dictionary(Of Short, String)
    Public AllMatchTypes As New Dictionary(Of Short, String)
    Public AllGroups As New Dictionary(Of Short, Gruppe)
    Public AllTeams As New Dictionary(Of Short, Team)
    Public AllClubs As New Dictionary(Of Short, Club)
    Public AllTables As New Dictionary(Of Short, Table)
    Public AllTypes As New Dictionary(Of Short, Type)
    Public AllGroupsHTML As New Dictionary(Of Short, String)
    Public PlayersPerGroup As New Dictionary(Of Short, Short)
    Public AllLinksHTML As New Dictionary(Of Short, String)
End Class
