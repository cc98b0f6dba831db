Imports System.Drawing.Printing 'Print Excel
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    'Record sets

    'Selected Recods

    'action

    'Analysis & FM

    'designed for implementing the interface update action

    'excel objects

    'other
End Class
