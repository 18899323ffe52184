' Holds the per-instance state of a Windows Forms form, including file names, an unsaved flag,
' collections, a temperature range, gas flags, list view sorters, calculation flags, an external
' process and references to other forms. Option Strict Off permits late binding and implicit
' narrowing conversions throughout the class.
Option Strict Off

Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class MPIForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Components added to this container are disposed along with it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
#End Region

    Private orig_mpi_name As String
    Private mpi_name As String
    Private mpr_name As String
    ''' <summary>
    ''' Any code that changes the setup must set it for the unsaved state to be tracked.
    ''' </summary>
    Public FileUnsaved As Boolean
    Private _complist As ComponentCollection
    Private _phaselist As PhaseCollection
    Private SubstanceList As SubstanceCollection
    Private UnaryList As UnaryCollection

    ''' <summary>
    ''' Both bounds are 0 until assigned, so a range read before setup has zero width.
    ''' </summary>
    Private TempLow As Double
    Private TempHigh As Double

    Private Isopleth As IsoplethForm

    Private AllPhasesHavePressure As Boolean
    Private HaveIdealGas, HaveRealGas As Boolean

    Private VolumeCalc As VolumeType

    Private melbemex_cmd As System.Diagnostics.Process

#Region " Properties "

    ''' <summary>
    ''' These string constants are fixed at compile time and shared by every instance.
    ''' </summary>
    Private Const COMP_LABEL As String = "CompLabel"
    Private Const COMP_VALUE As String = "CompValue"
    Private Const COMP_BALANCE As String = "CompBalance"
    Private Const SYS_SIZE_VALUE As String = "SysSizeValue"

#End Region

    Private srtPhasesNormal, srtPhasesAbsent As ListViewColumnSorter
    Private srtSubstancesNormal, srtSubstancesAbsent As ListViewColumnSorter
    Private srtCompsNormal As ListViewColumnSorter
    Private srtUnaries As ListViewColumnSorter

    ''' <summary>
    ''' Public, so code outside the class can set it; it starts False, as does Calculating.
    ''' </summary>
    Public StopCalculation As Boolean
    Private Calculating As Boolean
    Private AddPointTolerance As Double

    Private SteppedCalcProgress As SteppedCalcProgressForm
End Class
