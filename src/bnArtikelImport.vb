' Holds the state of a designer-generated partial form class that derives from clsBnNETForm: a
' list of Artikeldatensatz records, a set of integer position fields, a counter, a path string, a
' cancel flag and a database connection object. The constructor builds the designer controls, and
' Dispose releases the designer's component container before running the base form's cleanup.
Imports ALVEDOR.Common.bnNETBasis
Imports ALVEDOR.Common.bnNETBasis.clsDictionary
Imports ALVEDOR.Basics.bnNETDbConn
Imports ALVEDOR.Basics.Controls.bnNETForm
Imports bnnetKatVerwaltungSrv
Imports ALVEDOR.bnnetKatVerwaltung


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class bnArtikelImport
    Inherits clsBnNETForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private _sätze As List(Of Artikeldatensatz)

    Private _artikelDbPfadA As String
    Private _cbherstellernummer As Boolean = False

    ''' <summary>
    ''' Every index field starts at -1, which is never a valid list or array position, so an index
    ''' that was never assigned stays distinguishable from one set to position 0.
    ''' </summary>
    Private _indexArtikelnummer As Integer = -1
    Private _indexKurztext1 As Integer = -1
    Private _indexKurztext2 As Integer = -1
    Private _indexKostenart As Integer = -1
    Private _indexMengeneinheit As Integer = -1
    Private _indexNettoPreis As Integer = -1
    Private _indexBruttoPreis As Integer = -1
    Private _indexVk1 As Integer = -1
    Private _indexVk2 As Integer = -1
    Private _indexVk3 As Integer = -1
    Private _indexSonderEk As Integer = -1
    Private _indexRabatt As Integer = -1
    Private _indexRabattgruppe As Integer = -1
    Private _indexGewicht As Integer = -1
    Private _indexHauptwarengruppe As Integer = -1
    Private _indexWarengruppe As Integer = -1
    Private _indexMatchcode As Integer = -1
    Private _indexAlternativNr As Integer = -1
    Private _indexHerstellernummer As Integer = -1
    Private _indexHerstellertype As Integer = -1
    Private _indexEanNr As Integer = -1
    Private _indexAnbindNr As Integer = -1
    Private _indexMindestverpackungsmenge As Integer = -1
    Private _indexLangtext As Integer = -1
    Private _indexLagermerker As Integer = -1
    Private _indexIntrastat As Integer = -1
    Private _indexRichtpreis As Integer = -1
    Private _indexZubehoer As Integer = -1
    Private _indexVkZubehoer As Integer = -1
    Private _indexPreiseh As Integer = -1
    Private _indexMontageZt As Integer = -1
    Private _indexWerkstattZt As Integer = -1
    Private _indexVkMontage As Integer = -1
    Private _indexVkWerkstatt As Integer = -1
    Private _indexLadenVk As Integer = -1
    Private _indexKatalogseite As Integer = -1
    Private _indexZustand As Integer = -1
    Private _indexRefkz As Integer = -1
    Private _indexRefnr As Integer = -1
    Private _indexUmrechnungsfaktor As Integer = -1
    Private _indexKalkulEh As Integer = -1
    Private _indexAltkz As Integer = -1
    Private _indexHerstkz As Integer = -1
    Private _indexMwst As Integer = -1


    Private _init As clsBnNETInit
    Private _zaehler As Integer = 0
    Private _datei As String
    ''' <summary>
    ''' ReadOnly with an inline New creates the connection object together with the form, and the
    ''' field can never be pointed at a different object afterwards.
    ''' </summary>
    Private ReadOnly _dbConn As New clsConnDB

    Private _abbrechen As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first so that the designer-created controls exist before any
    ''' other code on the form uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes MyBase.Dispose run even if disposing the component container throws.
        Try
            ' When disposing is False, the component container is left alone and only the base
            ' cleanup runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
