Imports System.Data.OleDb
Imports System.Math
Imports WinSCP
Imports System.Web
Imports HtmlAgilityPack

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds non-control components owned by the form; being an IContainer field, it is Nothing
    ''' until something assigns it, so any code that uses it must check for Nothing first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents, so any method with a Handles clause on one of these controls is wired
    ''' up when the field is assigned and unwired if it is reassigned; until assignment each field
    ''' is Nothing and raises no events.
    ''' </summary>
    Friend WithEvents CB_Starters As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Active_Tables As System.Windows.Forms.CheckBox
    Friend WithEvents GB_TypeSort As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Radio buttons exclude each other only within a shared parent container, so if these three
    ''' share one, moving a single button to another container would let two be checked at once.
    ''' </summary>
    Friend WithEvents RB_TypeSort_GroupSort As System.Windows.Forms.RadioButton
    Friend WithEvents RB_TypeSort_Sort As System.Windows.Forms.RadioButton
    Friend WithEvents RB_TypeSort_Nothing As System.Windows.Forms.RadioButton
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TB_NavTextDel As System.Windows.Forms.TextBox
    Friend WithEvents BT_Reset As System.Windows.Forms.Button
    Friend WithEvents CB_only_played_types As System.Windows.Forms.CheckBox
    Friend WithEvents CB_man_Upload As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Winners As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Text is a String, so using this value as a count needs parsing, and an empty or non-numeric
    ''' entry makes a direct conversion such as CInt throw.
    ''' </summary>
    Friend WithEvents TB_max_Winners As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents BT_Startuppath As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TB_FTP_SSH As System.Windows.Forms.TextBox
    ''' <summary>
    ''' SelectedIndex is -1 while no entry is chosen, so code reading the selected protocol has to
    ''' handle the case where none is selected.
    ''' </summary>
    Friend WithEvents CB_FTP_Protokoll As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    ''' <summary>
    ''' The port arrives as text, so it must be parsed to a number before use, and a TextBox does
    ''' not limit it to a valid port range.
    ''' </summary>
    Friend WithEvents TB_FTP_Port As System.Windows.Forms.TextBox
    Friend WithEvents CB_FTP_accept_all As System.Windows.Forms.CheckBox
    Friend WithEvents BT_HTML As System.Windows.Forms.Button
    Friend WithEvents CB_Zeitplan As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_Starters_Sort_TTR As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Starters_Sort_Name As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Starters_Sort_Number As System.Windows.Forms.RadioButton
    Friend WithEvents CB_StarterNoDoubles As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TB_Turniername As System.Windows.Forms.TextBox
    Friend WithEvents CB_FTP_passiv As System.Windows.Forms.CheckBox
    Friend WithEvents BT_Export As System.Windows.Forms.Button
    Friend WithEvents BT_Import As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents CB_NoQTTR As System.Windows.Forms.CheckBox
    Friend WithEvents CB_StarterOnlyPaid As System.Windows.Forms.CheckBox
    Friend WithEvents BT_FTP_Del As System.Windows.Forms.Button

#Region "Fields"
    ''' <summary>
    ''' These strings start as Nothing, not as an empty string. Joining them with &amp; treats
    ''' Nothing as empty, but calling a member such as Length or Replace on them throws until they
    ''' are assigned.
    ''' </summary>
    Public BaseHTML As String
    '-----Erfolgskontrolle--------
    Public Connector As String

#End Region

End Class
