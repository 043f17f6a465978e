' Holds the designer-side part of the main form: the control references, with their event wiring,
' and the form-level state its handlers share. That state covers the chosen site and list, running
' field counts, and the site-tree selection flags. Construction builds the controls, and disposal
' releases the designer's component container before the base form.
Option Explicit On
Imports System.Data.OleDb
Imports Microsoft.Identity.Client
Imports Microsoft.SharePoint.Client
Imports Microsoft.VisualBasic.ApplicationServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents lblFieldsCalculated As System.Windows.Forms.Label
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents lblFieldsMeasure As System.Windows.Forms.Label
    Friend WithEvents lblFields As System.Windows.Forms.Label
    Friend WithEvents LicenseInformationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblFPS As System.Windows.Forms.CheckBox

    'cls
    Private objListFields As cSharePointFields

    'general
    Private blnProcessing As Boolean 'prevent code from being called twice
    Private strSiteURL As String 'cleaner code with global vars
    Private strListName As String
    Private strListGUID As String
    Private intSharePointFields As Integer = 0
    Private intHierarchy As Integer = 0
    Private intCalculated As Integer = 0
    Private intMeasureFields As Integer = 0
    Private intChosendFields As Integer = 0

    'site selection tree
    Private ChosenSiteParentURL As String = ""
    ''' <summary>
    ''' Stays Nothing until a tree node is chosen, so readers must check for Nothing first.
    ''' </summary>
    Private objChosenTreeNode As System.Windows.Forms.TreeNode = Nothing
    Private blnAlreadyLoaded As Boolean = False
    Private blnExpandingSite As Boolean = False
    Private blnFPSGridShown As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first so that the WithEvents control fields exist before any
    ''' handler fires.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form is disposed even if releasing the components
        ' throws.
        Try
            ' Components are released only on explicit disposal, and only if the designer created
            ' a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
