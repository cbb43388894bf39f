Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.Data.OleDb

Imports btLogging
Imports btLanguage
Imports btINIhelper
Imports ADODB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDBConverter
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' DatabaseProvider, NewDatabaseVersion and InitialLanguage start as Nothing. Calling a String
    ''' method such as Trim on them before assignment throws NullReferenceException.
    ''' </summary>
    Private DatabaseProvider As String
    Private NewDatabaseVersion As String
    ''' <summary>
    ''' ds starts as Nothing and must be assigned before its first use.
    ''' </summary>
    Private ds As DataSet
    Private InitialLanguage As String


    ''' <summary>
    ''' These public fields can be changed by any code holding a reference to the form. CopyDB
    ''' starts as False and FileNameAccess starts as Nothing.
    ''' </summary>
    Public FileNameAccess As String
    Public CopyDB As Boolean
    ''' <summary>
    ''' dragIndex starts at 0 and dragItem starts as Nothing. Because 0 is a valid ListBox index,
    ''' the default cannot mean "no drag in progress", so both must be set when a drag begins and
    ''' before a drop reads them.
    ''' </summary>
    Private dragIndex As Integer
    Private dragItem As String


End Class
