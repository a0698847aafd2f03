Imports BELNONIA.Project
Imports SellaVia.Common

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmInput
  Inherits System.Windows.Forms.Form
  Implements SellaVia.Data.IDataSelectedElementHandling
  Implements SellaVia.Common.IView

  Private components As System.ComponentModel.IContainer
  Friend WithEvents GeoBondReeinfCom2ASYDmComboBox As ComboBox
  Friend WithEvents GeoBondReeinfCom2ASYNbIComboBox As ComboBox
  Friend WithEvents GeoBondReeinfCom1ASYDmComboBox As ComboBox
  Friend WithEvents GeoBondReeinfCom1ASYNbIComboBox As ComboBox
  Friend WithEvents GeoBondReeinfCom2ASX1DmComboBox As ComboBox
  Friend WithEvents GeoBondReeinfCom2ASX2DmComboBox As ComboBox
  Friend WithEvents GeoBondReeinfCom2ASX2NbIComboBox As ComboBox
  Friend WithEvents GeoBondReeinfCom1ASX2DmComboBox As ComboBox
  Friend WithEvents GeoBondReeinfCom1ASX2NbIComboBox As ComboBox
  Friend WithEvents ckBx_comp1userdefReinfchecked As CheckBox
  Friend WithEvents btn_calculate As Button
  Friend WithEvents ckBx_Comp2UserdefReinfchecked As CheckBox
  Friend WithEvents btn_ReinfContinue As Button
  Friend WithEvents btn_calculateDef As Button
  Friend WithEvents Label2 As Label
  Friend WithEvents Label3 As Label
  Friend WithEvents ckbx_ConcretCovEqual As CheckBox
  Friend WithEvents GeoCo2CoCoNumEdit As SellaVia.Windows.NumEditNL
  Friend WithEvents ckBx_generalReinfDiameter As CheckBox
  Friend WithEvents cbBx_generalReinfDiameter As ComboBox
  Friend WithEvents lbl_lineLoads As SellaVia.Windows.IndexLabel
  Friend WithEvents lbl_pointloads As SellaVia.Windows.IndexLabel
  Friend WithEvents LoadStart As DataGridViewTextBoxColumn
  Friend WithEvents LoadEnd As DataGridViewTextBoxColumn
  Friend WithEvents LoadAtStart As DataGridViewTextBoxColumn
  Friend WithEvents LoadAtEnd As DataGridViewTextBoxColumn
  Friend WithEvents LoadPoint As DataGridViewTextBoxColumn
  Friend WithEvents LoadAtPoint As DataGridViewTextBoxColumn
  Friend WithEvents lbl_reinfCarryComp As Label
  Friend WithEvents lbl_reinfBearingComp As Label
  Friend WithEvents generalReinfDiameterImage As PictureBox
  Friend WithEvents GeoBondReeinfCom1ASX1DmImage As PictureBox
  Friend WithEvents GeoBondReeinfCom2ASX1DmImage As PictureBox
  Friend WithEvents GeoBondReeinfCom1ASYDmImage As PictureBox
  Friend WithEvents GeoBondReeinfCom2ASYDmImage As PictureBox
  Friend WithEvents GeoBondReeinfCom1ASX2DmImage As PictureBox
  Friend WithEvents GeoBondReeinfCom2ASX2DmImage As PictureBox

#Region "Fields"

  ''' <summary>
  ''' Referenced position to work with.
  ''' </summary>
  ''' <remarks>
  ''' It is a copy of a reference in <see cref="AppData"/>.
  ''' </remarks>
  Private _locPos As BELNONIAPosition

  ''' <summary>
  ''' Referenced ViewController to form handling stuff.
  ''' </summary>
  ''' <remarks></remarks>
  Private _ViewContr As IViewController

  ''' <summary>
  ''' The local gui unit to handling with gui units.
  ''' </summary>
  Private _locMeasureUnit As AppMeasureUnit


  Private _EditControlTextBox As TextBox

#End Region

#Region "Properties"

  ''' <summary>
  ''' Despite the region name, these are private fields and not properties. Only frmInput can reach
  ''' them, across all its partial parts.
  ''' </summary>
  Private _DesignCode As IDesignCodeService
  ''' <summary>
  ''' The Global prefix resolves the path from the root namespace. Without it, the name could be
  ''' looked up relative to the enclosing BELNONIA namespace.
  ''' </summary>
  Private _Calculation As Global.BELNONIA.Interfaces.ICalculation
  Private _WorkPlaceManage As IWorkPlace

  ''' <summary>
  ''' Full qualification ties these to the project's Component type, not any other type named
  ''' Component that is in scope. Comp1 and Comp2 hold the two joined components.
  ''' </summary>
  Private _Comp1 As Global.BELNONIA.Project.Component
  Private _Comp2 As Global.BELNONIA.Project.Component
  Private _sMainoptions As MainOptions

#End Region

End Class
