' Declares a Windows Forms window's check-in controls and current-employee fields, with the
' standard designer constructor and disposal.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Schedule
Imports AxZKFPEngXControl
Imports MySql.Data.MySqlClient
Imports System.Math
Imports POS.Utils

Namespace POS

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmPCDat
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LstChkInStartDate As System.Windows.Forms.ListBox
    Friend WithEvents CmbChkInPeriod As System.Windows.Forms.ComboBox
    Friend WithEvents CmbChkInYear As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CmdChkInShow As System.Windows.Forms.Button

    Dim ServerTime As Date
    Dim SecondCount As Long

    ''' <summary>
    ''' These employee fields are public and not set here, so they hold defaults (0, Nothing, False)
    ''' until other code assigns them.
    ''' </summary>
    Public CurEmpID As Long
    Public CurEmpNo As Long
    Public CurEmpName As String
    Public CurEmpLastName As String
    Public CurEmpNick As String
    Public CurEmpAdmin As Boolean
    Public HasFinger As Boolean

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base form dispose even if disposing the component container
        ' throws.
        Try
            ' When disposing is False (the finalizer path) or no container exists, only the base
            ' cleanup runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
