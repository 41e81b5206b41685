' Declares fields of a Windows Forms form: designer-managed menu items, a combo box, labels, and a
' color XML file text box with a button, plus private state holding data views, data-access
' objects, a current code template, and a current table with its column list.
Imports DataDesign.Common
Imports DataDAL
Imports DataDesign.DAL
Imports DataDesign.Model
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDataDesign
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ExistsEachIdentityToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExistsEachIdentityExistsEachIdentityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnColorXmlFile As System.Windows.Forms.Button
    Friend WithEvents txtColorXmlFile As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiNewCodeTemplet As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Read once when the form is constructed; DataSet is a reference type, so this points to the
    ''' application's data set rather than a copy, and changes through it are shared.
    ''' </summary>
    Private MainDs As DataSet = My.Application.MainDS
    Private dvTable1 As DataView
    Private dvTable2 As DataView
    Private dvDataTypeList As DataView
    Private dvOperator As DataView
    Private TableDal As TableDAL
    Private DataDal As DatabaseDAL
    ''' <summary>
    ''' Unlike MainDs, each form instance gets its own empty DataSet.
    ''' </summary>
    Private FormDs As New DataSet

    Private CurrentTemplet As CodeTemplet
    Private IsInit As Boolean

    Private CurrentTable As TableInfo
    Private CurrentTableColumns As List(Of ColumnInfo)
End Class
