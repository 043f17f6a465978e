' Startup form for a statistics viewer that opens a list's data from a database passed on the
' command line. On load it records the process bitness, adds the version and bitness to the title,
' restores UI and registry settings, then splits the command line into a list name and a database
' path and hands both to subLoadDB. On close it saves the same two groups of settings in the same
' order. Small helpers decode the command-line parameters, trim path slashes and map a display
' name to a measure function.
Imports RadarSoft.WinForms.Grid.TOLAPGrid
Imports RadarSoft.WinForms
Imports RadarSoft.WinForms.Desktop
Imports RadarSoft.CommonChart
Imports RadarSoft.WinForms.GridChart.TOLAPChart
Imports System.Data.OleDb
Imports RadarSoft.WinForms.Grid
Imports RadarSoft.Common
Imports RadarSoft.WinForms.Desktop.TOLAPCube
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Const DB_ACCESS As String = "OSS.mdb"

    Dim objReportFolderNode As TreeNode
    Dim strCurrentActiveViewPath As String = ""

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Removes exactly one trailing "/" or "\", so "C:\data\" becomes "C:\data" and "a//" becomes
    ''' "a/". An empty path has no last character and comes back unchanged.
    ''' </summary>
    Public Function fncClearEndSlash(ByVal strPath As String) As String
        On Error Resume Next
2100:
        If Strings.Right(strPath, 1) = "/" Or Strings.Right(strPath, 1) = "\" Then
2110:
            fncClearEndSlash = Strings.Left(strPath, Len(strPath) - 1)
        Else
2130:
            fncClearEndSlash = strPath
        End If
        Err.Clear()
    End Function
    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveUISettings()
        SaveSettingsToRegistry()
    End Sub
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
10:
        Dim strFullDB As String
20:
        Dim strList As String
30:
        Dim arrParams As Object
40:
        strList = ""
50:
60:
        On Error GoTo e0
70:
        Bit64App = IsCurrentAppRunningIn64Bit()
80:
        Me.Text &= " - " & fncAppVersion() & " - " & GetBitness()
90:
        OpenUISettings()
100:
        ReadSettingsFromRegistry()
110:        strFullDB = Command()
120:        If strFullDB <> "" Then
130:            arrParams = Split(strFullDB, "|")
140:            strList = DecodeParameterFriendly(fNZ(arrParams(0), VariantType.Char, False))
            ' Element 0 is the list name and element 1 the database path; a command line without "|"
            ' lacks the path.
150:            strFullDB = DecodeParameterFriendly(fNZ(If(UBound(arrParams) >= 1, arrParams(1), ""), VariantType.Char, False))
160:            If strFullDB = "" Or strList = "" Then
170:                MsgBox("Please run this statistics tool from the Manager dialog!", vbCritical)
180:            Else
190:                sbBar1.Text = "SharePoint List: " & strList
200:                sbBar2.Visible = False
210:                subLoadDB(strFullDB, strList)
220:            End If
230:        End If
240:        Exit Sub

' Every failure in Load lands here and is reported with the error number, its description and the
' failing label.
e0:
250:    subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "fMain.Load")

    End Sub

    ''' <summary>
    ''' A display name outside these seven cases assigns nothing, so the enum's default value is
    ''' returned.
    ''' </summary>
    Public Function GetMeasureFunction(ByVal strFunctionDisplayName As String) As TFunction
        Select Case strFunctionDisplayName
            Case "Average"
                GetMeasureFunction = TFunction.tfAverage
            Case "Count"
                GetMeasureFunction = TFunction.tfCount
            Case "Distinct Count"
                GetMeasureFunction = TFunction.tfDistinct
            Case "Max"
                GetMeasureFunction = TFunction.tfMax
            Case "Min"
                GetMeasureFunction = TFunction.tfMin
            Case "Median"
                GetMeasureFunction = TFunction.tfMedian
            Case "Sum"
                GetMeasureFunction = TFunction.tfSum
        End Select
    End Function
    ''' <summary>
    ''' Replaces every "*_*" with a space, so "Sales*_*Data" becomes "Sales Data"; nothing else is
    ''' decoded.
    ''' </summary>
    Public Function DecodeParameterFriendly(ByVal strRawPath As String) As String
        DecodeParameterFriendly = Replace(strRawPath, "*_*", " ")
    End Function

End Class
