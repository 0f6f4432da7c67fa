' Windows Forms dialog whose constructor builds its controls through InitializeComponent, which
' disposes its component container before the base form, and which keeps private fields for dialog
' state.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class dlgNew
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures that the base form is still disposed if disposing the
        ' components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim nudResolutionValue As Int16
    Dim bolNodeCheckAuto As Boolean
    Dim CopyrightMessage As Boolean
    ''' <summary>
    ''' Declares two Collection slots, indices 0 and 1, each Nothing until assigned.
    ''' </summary>
    Dim colTreeViewCheck(1) As Collection
    Dim colCheckedMajor As New Collection
    Dim colCheckedMinor As New Collection
    Dim MeHeight As Integer = 600
End Class
