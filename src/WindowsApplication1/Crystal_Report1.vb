' Wraps a Crystal Reports definition as a typed report class that loads by a fixed resource name
' and exposes its first five sections by position. Each section accessor indexes the base
' ReportDefinition directly, so it depends on the loaded definition having at least five sections,
' in the order they are listed.
Imports System.ComponentModel

Namespace WindowsApplication1
Public Class Crystal_Report1
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            ' This name is returned even after an assignment, because the setter discards its
            ' value.
            Return "Crystal Report1.rpt"
        End Get

        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

#Region "Report Sections"

    ''' <summary>
    ''' Kept out of the property grid and designer serialization, since each call reads the section
    ''' from the loaded definition.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Zero-based, so Section1 maps to index 0 and Section5 to index 4.
            Return MyBase.ReportDefinition.Sections(0)
        End Get
    End Property

     <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(1)
        End Get
    End Property

     <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(2)
        End Get
    End Property

     <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(3)
        End Get
    End Property

     <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(4)
        End Get
    End Property

#End Region


End Class
End Namespace
