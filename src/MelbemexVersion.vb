Imports System.Reflection

<Assembly: AssemblyTitle("MELBEMEX Studio")>
<Assembly: AssemblyDescription(MelbemexVersion.Comments)>
<Assembly: AssemblyCompany(MelbemexVersion.Company)>
<Assembly: AssemblyProduct("MELBEMEX Studio")>
<Assembly: AssemblyCopyright(MelbemexVersion.Copyright)>
<Assembly: AssemblyVersion(MelbemexVersion.FileVersion)>
<Assembly: AssemblyFileVersion(MelbemexVersion.FileVersion)>

''' <summary>
''' Values here must stay Const because the assembly attributes above take them as arguments, and
''' attribute arguments have to be compile-time constants.
''' </summary>
Module MelbemexVersion
    ' Build version Major.Minor.Build.Revision
    ' Update this for each release
    Public Const Major As String = "7"
    Public Const Minor As String = "6"
    Public Const Build As String = "439"
    Public Const Revision As String = "2"

    Public Const FileVersion As String = Major & "." & Minor & "." & Build & "." & Revision
    ''' <summary>
    ''' Drops Build and Revision, giving "7.6".
    ''' </summary>
    Public Const ProductVersion As String = Major & "." & Minor
    ''' <summary>
    ''' Not built from Major and Minor, so edit it alongside them; it becomes AssemblyDescription.
    ''' </summary>
    Public Const Comments As String = "Release Version 7.6"
    Public Const BuildDate As String = "2024-11-21"
    Public Const BuildTime As String = "15:00"
    Public Const GitHash As String = "beb646b2e00808f0d0b33ff4b1a4e1681b026871"

    Public Const BuildType As Integer = 2


    ' Legal info
    Public Const Company As String = "Galbedex Thermodynamics Limited, UK"
    Public Const Copyright As String = "Copyright © 2024 Galbedex Thermodynamics Limited"
End Module
