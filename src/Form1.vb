' Declares Form1, a form derived from Form_Pusta, with a component container, a set of grid column
' fields, a few public fields and a Dispose override. Dispose releases the container first and
' then hands cleanup to the base form.
Imports JK_Bibliotekax_4
Imports System.ComponentModel
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports ADODB


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits JK_Bibliotekax_4.Form_Pusta

    ''' <summary>
    ''' Holds components that must be disposed together with the form. It can remain Nothing, which
    ''' Dispose checks before using it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The columns are declared WithEvents so that methods can attach to their events through
    ''' Handles clauses. Each field stays Nothing until an instance is assigned.
    ''' </summary>
    Friend WithEvents DGV_Pozycje_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Pozycje_RowID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Pozycje_Check As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGV_Pozycje_Kod As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Pozycje_Nazwa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Pozycje_Cecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Pozycje_ID_Dostawy As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridView_DOK_POZ_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridView_DOK_POZ_TwrID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridView_DOK_POZ_KOD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridView_DOK_POZ_Nazwa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridView_DOK_POZ_Ile_Dni As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridView_DOK_POZ_IloscDok As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridView_DOK_POZ_Ilosc_Zrealizowano As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridView_DOK_POZ_Ilosc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridView_DOK_POZ_Brakuje As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridView_DOK_POZ_SKAN As System.Windows.Forms.DataGridViewTextBoxColumn

#Region "DECLARATIONS"
    ''' <summary>
    ''' These public fields start at their type defaults (0, False, Nothing, Nothing), so readers
    ''' must allow for unset values.
    ''' </summary>
    Public __czas As Long

    Public demo As Boolean

    Public _Tab_Lokalizacja As DataTable

    Public _Dodatkowe_ID_Atrybutow As String


#End Region

#Region "Form1"

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' When disposing is False, the call comes from finalization, and managed components
            ' are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
