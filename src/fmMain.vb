' Declares the main form's controls and its private working state, with no logic of its own. The
' controls are declared WithEvents so that Handles clauses can attach to their events, and Option
' Strict forbids implicit narrowing and late binding on every field. The private fields group grid
' wrappers and records under edit by area, and each starts as Nothing until it is assigned.
Option Explicit On
Option Strict On
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports ADODB
Imports System.Drawing.Printing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fmMain
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new instance to a WithEvents field moves its Handles bindings to that new
    ''' object.
    ''' </summary>
    Friend WithEvents cmdPickCust As System.Windows.Forms.Button
    Friend WithEvents fgSale_S As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdDown As System.Windows.Forms.Button
    Friend WithEvents cmdUP As System.Windows.Forms.Button
    Friend WithEvents cmdSaveOrder As System.Windows.Forms.Button
    Friend WithEvents cmdRefersh As System.Windows.Forms.Button
    Friend WithEvents tabInvSetting As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents cmdInvE_SetNextBatch As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents txtInvPrintPort As System.Windows.Forms.TextBox
    Friend WithEvents txtInvPrintType As System.Windows.Forms.TextBox
    Friend WithEvents cmdInvPrintPort As System.Windows.Forms.Button
    Friend WithEvents cmdInvPrint As System.Windows.Forms.Button
    Friend WithEvents cmdTestInv As System.Windows.Forms.Button
    Friend WithEvents cmdPrintInv As System.Windows.Forms.Button
    Friend WithEvents cmdInvE_VOID As System.Windows.Forms.Button
    Friend WithEvents cmdUpdateProg As System.Windows.Forms.Button

#Region " Private"
    '----- electronic invoice 參數的暫存變數 ------
    ''' <summary>
    ''' This stays Nothing until filled. Invoice work that reads it must run after it is loaded.
    ''' </summary>
    Private msInvE_BNo As String

    '@--Begin SPO
    Private mSPOGrid As FitsGrid
    ''' <summary>
    ''' SPO keeps three separate grid wrappers, so each one can be created or cleared on its own.
    ''' </summary>
    Private mSPOListGrid As FitsGrid
    Private mSPOItemGrid As FitsGrid
    '--End SPO

    '@--Begin Cust
    Private mEditCust As CUST
    '--End Cust

    '@--Begin Sale
    Private mSaleGrid As FitsGrid
    Private mSaleItemGrid As FitsGrid
    Private mSaleListGrid As FitsGrid
    ''' <summary>
    ''' The sale header under edit is a reference field, so it reads Nothing until assigned and
    ''' readers must check it first.
    ''' </summary>
    Private mEditSaleH As SALE_H
    '--End Sale

    '@--Begin Recv
    Private mRecvIGrid As FitsGrid
    Private mRecvOGrid As FitsGrid
    ''' <summary>
    ''' Like the sale header, this edit record defaults to Nothing.
    ''' </summary>
    Private mEditRecv As RECV_I
    '--End Recv

    Private cntRMT As FitsConnection
#End Region

End Class
