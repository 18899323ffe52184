Option Strict Off

Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class MPIForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Components added to this container are disposed along with it; it stays Nothing until
    ''' something is added to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
#End Region

    Private orig_mpi_name As String
    Private mpi_name As String
    Private mpr_name As String
    ''' <summary>
    ''' Public and False by default; any code that changes the setup must set it for the unsaved
    ''' state to be tracked.
    ''' </summary>
    Public FileUnsaved As Boolean
    Private _complist As ComponentCollection
    Private _phaselist As PhaseCollection
    Private SubstanceList As SubstanceCollection
    Private UnaryList As UnaryCollection

    ''' <summary>
    ''' Both are 0.0 until assigned, so reading them before they are set gives zero.
    ''' </summary>
    Private TempLow As Double
    Private TempHigh As Double

    ''' <summary>
    ''' Nothing until an IsoplethForm is assigned, so it needs a check before any member is used.
    ''' </summary>
    Private Isopleth As IsoplethForm

    ''' <summary>
    ''' These flags start as False until code sets them.
    ''' </summary>
    Private AllPhasesHavePressure As Boolean
    Private HaveIdealGas, HaveRealGas As Boolean

    ''' <summary>
    ''' Until assigned, this holds the enum member whose value is zero.
    ''' </summary>
    Private VolumeCalc As VolumeType

    ''' <summary>
    ''' Nothing until a process object is assigned to it.
    ''' </summary>
    Private melbemex_cmd As System.Diagnostics.Process

#Region " Properties "

    ''' <summary>
    ''' These keys are shared through the constants; changing a value breaks anything already stored
    ''' or looked up under the old text.
    ''' </summary>
    Private Const COMP_LABEL As String = "CompLabel"
    Private Const COMP_VALUE As String = "CompValue"
    Private Const COMP_BALANCE As String = "CompBalance"
    Private Const SYS_SIZE_VALUE As String = "SysSizeValue"

#End Region

    ''' <summary>
    ''' Each list view has its own sorter, so one list's sort column and order do not affect the
    ''' other.
    ''' </summary>
    Private srtPhasesNormal, srtPhasesAbsent As ListViewColumnSorter
    Private srtSubstancesNormal, srtSubstancesAbsent As ListViewColumnSorter
    Private srtCompsNormal As ListViewColumnSorter
    Private srtUnaries As ListViewColumnSorter

    ''' <summary>
    ''' Public, so code outside this form can set it; it starts as False.
    ''' </summary>
    Public StopCalculation As Boolean
    Private Calculating As Boolean
    ''' <summary>
    ''' Starts at 0.0 until assigned.
    ''' </summary>
    Private AddPointTolerance As Double

    ''' <summary>
    ''' Nothing until a progress form is created and assigned.
    ''' </summary>
    Private SteppedCalcProgress As SteppedCalcProgressForm
End Class
