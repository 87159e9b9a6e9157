' Frees the form's designer components on disposal and shows a single object-move window, reusing
' the existing instance when possible. If reusing it throws, the reference is cleared and a fresh
' window is created and shown.
Imports System.Data.OleDb

Imports System
Imports System.Runtime.InteropServices

Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Drawing.Drawing2D

Imports Microsoft
Imports System.Windows


Partial Public Class FrmDMXFACE
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Kept in Finally so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer


    Sub MoveObjects_SHOW()
        If Not IsNothing(FRM_OBJECTMOVE) Then
            ' Any exception while reusing the stored window, such as one already closed and
            ' disposed, falls to the Catch, which clears the reference.
            Try
                FRM_OBJECTMOVE.Show()
                ' Restores the window if it was minimized.
                FRM_OBJECTMOVE.WindowState = FormWindowState.Normal
                FRM_OBJECTMOVE.SHOW_MOVES()
                FRM_OBJECTMOVE.BringToFront()
                Exit Sub
            Catch
                FRM_OBJECTMOVE = Nothing
            End Try
        End If

        ' Reached when there was no window or reusing the old one failed.
        FRM_OBJECTMOVE = New FrmObjectMove
        FRM_OBJECTMOVE.Show()
        FRM_OBJECTMOVE.SHOW_MOVES()

    End Sub

End Class
