' Lays out a print format on the pnlPagina panel of a Windows Forms user control from the format's
' stored rows in the database. CargarFormato is the single entry point: it guards its input,
' records the format id, object type, folio type and two byte flags on the control, sizes the page
' panel, loads a background image, and then adds header, footer, detail, summary and positioned
' elements in a fixed order chosen by ObjectType and FolioType. One details DataTable is queried
' once and handed to every Add* call, so all of them read the same snapshot. State kept across
' calls includes FormatoCargado and Cells, which are created only on the first load, along with
' _isValid and GridSpacingY, which decide whether some optional elements are added. Controls
' already on the page are tagged -1 before anything is added, and the run ends with
' BorrarObjetos(False) and ResumeLayout.
Partial Public Class ocxFormatoImpresion
    Inherits System.Windows.Forms.UserControl

#Region "Carga de Formato"
    ''' <summary>
    ''' Loads format mIndiceFormato for the given object and folio type onto the page panel. mAltoP
    ''' and mAnchoP give the page size and must both be at least 10. mFormatoFijo and
    ''' mConceptosConSello are stored as GridSpacingX and GridSpacingY, and GridSpacingY later
    ''' decides whether some CFD elements are added. Calling the method again on an already loaded
    ''' control reuses the existing Cells collection and edit mode and only rebuilds what the
    ''' queries return.
    ''' </summary>
    Public Sub CargarFormato(ByVal mIndiceFormato As Long, ByVal mTipoObjeto As Estructuras.dcTipoObjeto, ByVal mTipoFolio As Estructuras.dcTipoFolio, ByVal mAltoP As Integer, ByVal mAnchoP As Integer, ByVal mFormatoFijo As Byte, ByVal mConceptosConSello As Byte)
        ' Details table, queried once and shared by every Add* call in this method. It lives
        ' outside any Using block because it has to stay open until all elements are added, and it
        ' is disposed by hand at the end.
        Dim mDatosDetalles As DataTable
        ' dDatosDetalles is used as the loop row for the object rows and dDatosObjeto for the
        ' field rows. The details rows themselves are never iterated here.
        Dim dDatosDetalles As DataRow, dDatosObjeto As System.Data.DataRow
        Dim objControl As Control

        ' Returns before changing anything if the control has not been initialized, so no
        ' property, panel size or query is touched.
        If Not Me._inicializado Then Exit Sub
        ' A page dimension below 10 ends the call with no side effects, because both size checks
        ' come before any property is assigned. For example, mAltoP = 9 leaves the previous format
        ' fully in place.
        If mAltoP < 10 Then Exit Sub
        If mAnchoP < 10 Then Exit Sub

        ' The two byte flags are kept in the grid-spacing properties. GridSpacingY is read again
        ' further down: when it is 0, extra CFD elements are added for document formats.
        Me.GridSpacingX = mFormatoFijo
        Me.GridSpacingY = mConceptosConSello
        ' ObjectType and FormatId are both used to build the query text below, so they must be set
        ' before the background and object queries run.
        Me.ObjectType = mTipoObjeto
        Me.FormatId = mIndiceFormato

        ' Runs only on the first successful load, where it creates a fresh Cells collection,
        ' switches on edit mode and sets the flag. Later loads skip this step, so Cells keeps
        ' whatever earlier loads put into it.
        If Me.FormatoCargado = False Then
            Me.Cells = New Collection()
            Me.SetEditMode(True)
            Me.FormatoCargado = True
        End If

        ' Layout stays suspended while the panel is resized and dozens of elements are added, and
        ' ResumeLayout near the end performs one layout pass for all of it.
        Me.SuspendLayout()
        ' mAltoP is stored in PageWidth and mAnchoP in PageHeight, and the panel then takes its
        ' Width from PageHeight and its Height from PageWidth. Worked through with mAltoP = 1100
        ' and mAnchoP = 850: PageWidth = 1100, PageHeight = 850, and the panel ends up 850 wide
        ' and 1100 tall.
        Me.PageWidth = mAltoP : Me.PageHeight = mAnchoP
        With Me.pnlPagina
            .Width = Me.PageHeight : .Height = Me.PageWidth
        End With

        ' FolioType is set after the panel is sized but before any of the Select Case blocks
        ' below, all of which branch on it.
        Me.FolioType = mTipoFolio

        ' All four labels get the same resource string, and this happens on every load, not only
        ' the first one.
        Me.GetLabelSeven().Text = ResourceStringDecoder.GetString(1885015528)
        Me.GetLabelTen().Text = ResourceStringDecoder.GetString(1885015528)
        Me.GetLabelEleven().Text = ResourceStringDecoder.GetString(1885015528)
        Me.GetLabelSix().Text = ResourceStringDecoder.GetString(1885015528)

        ' Sets Tag to -1 on every control already on the page before any element is added. The
        ' Add* calls and the closing BorrarObjetos(False) all run after this, so they see every
        ' pre-existing control starting from Tag -1.
        For Each objControl In Me.pnlPagina.Controls : objControl.Tag = -1 : Next

        ' Hides command buttons according to object type: one button for document and ticket
        ' formats, three for labelling formats. Contract formats hide none. Each call passes False
        ' to BotonMostrado with the button's resource name.
        Select Case Me.ObjectType
            Case Estructuras.dcTipoObjeto.ModuloDocumento, Estructuras.dcTipoObjeto.ModuloTicket : Me.GetCommands().BotonMostrado(ResourceStringDecoder.GetString(1885016061), False)
            Case Estructuras.dcTipoObjeto.ModuloEtiquetado : Me.GetCommands().BotonMostrado(ResourceStringDecoder.GetString(1885015571), False) : Me.GetCommands().BotonMostrado(ResourceStringDecoder.GetString(1884953077), False) : Me.GetCommands().BotonMostrado(ResourceStringDecoder.GetString(1885016040), False)
        End Select

        ' Queries the background image row for this format id and object type, with both values
        ' concatenated into the query text. The Using block disposes the returned table once the
        ' image has been read.
        Using oLector As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885015539) & Me.FormatId & ResourceStringDecoder.GetString(1884953144) & Me.ObjectType & ResourceStringDecoder.GetString(1885015476), True)
            ' With no rows, the panel keeps the background image it already had, so a format with
            ' no stored image can show the previous format's background.
            If oLector.Rows.Count > 0 Then
                ' Disposes the old image before replacing it, so its handle is released rather
                ' than left to the garbage collector.
                If Me.pnlPagina.BackgroundImage Is Nothing = False Then Me.pnlPagina.BackgroundImage.Dispose()
                ' Only the first row is read. Its byte-array column is converted to an Image, and
                ' a null value in that column would make the Byte() cast fail.
                Me.pnlPagina.BackgroundImage = AppUtilities.BytesToImage(CType(oLector.Rows(0).Item(ResourceStringDecoder.GetString(1885015141)), Byte()))
            End If
        End Using

        ' Set to Nothing before the query runs, so if the query throws, the variable does not keep
        ' a table from an earlier call.
        mDatosDetalles = Nothing
        ' Details rows for the format, filtered only by FormatId. The same table is passed to
        ' every AddHeaderBlock, AddFooterBlock, AddDetailBlock, AddSummaryBlock and
        ' AddFormatElement call that follows.
        mDatosDetalles = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885015446) & Me.FormatId & ResourceStringDecoder.GetString(1884987454), True)

        ' Object rows filtered by format id and object type. Each row becomes one element, added
        ' before any of the fixed blocks.
        Using mDatosObjetos As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885015420) & Me.FormatId & ResourceStringDecoder.GetString(1884953144) & Me.ObjectType & ResourceStringDecoder.GetString(1884947190), True)
            For Each dDatosDetalles In mDatosObjetos.Rows
                ' The element name is a resource prefix followed by the row's id column, and the
                ' same id is passed as the last argument after CLng. For example, id 12 yields
                ' prefix & "12" and 12L. The other three string arguments are the same for every
                ' row. A DBNull id would make CStr or CLng throw.
                Me.AddFormatElement(ResourceStringDecoder.GetString(1885015353) & CStr(dDatosDetalles.Item(ResourceStringDecoder.GetString(1884948574))), mDatosDetalles, ResourceStringDecoder.GetString(1885015300), ResourceStringDecoder.GetString(1885015311), ResourceStringDecoder.GetString(1885015903), CLng(dDatosDetalles.Item(ResourceStringDecoder.GetString(1884948574))))
            Next
        End Using

        ' Header blocks. A ticket gets seven only when its folio type is ImpresoNRM. A document
        ' gets seven, eight or nine depending on folio type, plus eight more for every folio type.
        ' A contract gets seven whatever its folio type. A labelling format gets none in this
        ' block.
        Select Case Me.ObjectType
            Case Estructuras.dcTipoObjeto.ModuloTicket
                Select Case Me.FolioType
                    ' For tickets, only ImpresoNRM adds header blocks, so a ticket with any other
                    ' folio type skips straight to the common header blocks.
                    Case Estructuras.dcTipoFolio.ImpresoNRM
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885002186), ResourceStringDecoder.GetString(1885015326), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014769), ResourceStringDecoder.GetString(1885014769), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014779), ResourceStringDecoder.GetString(1885014727), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014696), ResourceStringDecoder.GetString(1885014696), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014710), ResourceStringDecoder.GetString(1885014710), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014662), ResourceStringDecoder.GetString(1885014675), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014629), ResourceStringDecoder.GetString(1885014640), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                End Select
            Case Estructuras.dcTipoObjeto.ModuloDocumento
                Select Case Me.FolioType
                    ' The printed-folio list for documents matches the ticket list call for call,
                    ' including the fourth argument, resource 1884979387.
                    Case Estructuras.dcTipoFolio.ImpresoNRM
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885002186), ResourceStringDecoder.GetString(1885015326), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014769), ResourceStringDecoder.GetString(1885014769), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014779), ResourceStringDecoder.GetString(1885014727), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014696), ResourceStringDecoder.GetString(1885014696), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014710), ResourceStringDecoder.GetString(1885014710), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014662), ResourceStringDecoder.GetString(1885014675), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014629), ResourceStringDecoder.GetString(1885014640), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))

                    ' The four digital or CBB folio types take the first seven blocks of the
                    ' printed list, switch the fourth argument to resource 1884979332, and add an
                    ' eighth block.
                    Case Estructuras.dcTipoFolio.DigitalCFD, Estructuras.dcTipoFolio.ImpresoCBB, Estructuras.dcTipoFolio.DigitalCFDi32, Estructuras.dcTipoFolio.DigitalCFDi33
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885002186), ResourceStringDecoder.GetString(1885015326), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014769), ResourceStringDecoder.GetString(1885014769), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014779), ResourceStringDecoder.GetString(1885014727), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014696), ResourceStringDecoder.GetString(1885014696), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014710), ResourceStringDecoder.GetString(1885014710), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014662), ResourceStringDecoder.GetString(1885014675), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014629), ResourceStringDecoder.GetString(1885014640), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014651), ResourceStringDecoder.GetString(1885014607), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))

                    ' Payroll CFDi repeats the eight digital blocks and adds a ninth, so it
                    ' carries the most header blocks of any folio type.
                    Case Estructuras.dcTipoFolio.NominaCFDi
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885002186), ResourceStringDecoder.GetString(1885015326), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014769), ResourceStringDecoder.GetString(1885014769), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014779), ResourceStringDecoder.GetString(1885014727), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014696), ResourceStringDecoder.GetString(1885014696), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014710), ResourceStringDecoder.GetString(1885014710), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014662), ResourceStringDecoder.GetString(1885014675), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014629), ResourceStringDecoder.GetString(1885014640), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014651), ResourceStringDecoder.GetString(1885014607), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014564), ResourceStringDecoder.GetString(1885014587), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))

                End Select

                ' Runs for every document folio type, after the folio-specific blocks. Several of
                ' these reuse a second-argument resource from the blocks above with a different
                ' first argument and the fourth argument 1884985495.
                Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014547), ResourceStringDecoder.GetString(1885015013), mDatosDetalles, ResourceStringDecoder.GetString(1884985495))
                Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014978), ResourceStringDecoder.GetString(1885014727), mDatosDetalles, ResourceStringDecoder.GetString(1884985495))
                Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014993), ResourceStringDecoder.GetString(1885014696), mDatosDetalles, ResourceStringDecoder.GetString(1884985495))
                Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014946), ResourceStringDecoder.GetString(1885014710), mDatosDetalles, ResourceStringDecoder.GetString(1884985495))
                Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014965), ResourceStringDecoder.GetString(1885014675), mDatosDetalles, ResourceStringDecoder.GetString(1884985495))
                Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014917), ResourceStringDecoder.GetString(1885014640), mDatosDetalles, ResourceStringDecoder.GetString(1884985495))
                Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014931), ResourceStringDecoder.GetString(1885014887), mDatosDetalles, ResourceStringDecoder.GetString(1884985495))
                Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014906), ResourceStringDecoder.GetString(1885014861), mDatosDetalles, ResourceStringDecoder.GetString(1884985495))

            Case Estructuras.dcTipoObjeto.ModuloContrato
                ' Contracts get the same seven blocks as printed tickets and documents, but
                ' without checking FolioType.
                Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885002186), ResourceStringDecoder.GetString(1885015326), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014769), ResourceStringDecoder.GetString(1885014769), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014779), ResourceStringDecoder.GetString(1885014727), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014696), ResourceStringDecoder.GetString(1885014696), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014710), ResourceStringDecoder.GetString(1885014710), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014662), ResourceStringDecoder.GetString(1885014675), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014629), ResourceStringDecoder.GetString(1885014640), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
        End Select

        ' These three header blocks are added for every object type, labelling formats included,
        ' because they sit outside the Select Case.
        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014877), ResourceStringDecoder.GetString(1885014887), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014861), ResourceStringDecoder.GetString(1885014861), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
        Me.AddHeaderBlock(ResourceStringDecoder.GetString(1885014830), ResourceStringDecoder.GetString(1885014788), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))

        ' Footer blocks, detail blocks and two positioned elements for document, ticket and
        ' contract formats. Which ones are added depends on FolioType. Labelling formats take the
        ' other branch and get summary blocks instead.
        Select Case Me.ObjectType
            Case Estructuras.dcTipoObjeto.ModuloDocumento, Estructuras.dcTipoObjeto.ModuloTicket, Estructuras.dcTipoObjeto.ModuloContrato
                Select Case Me.FolioType
                    ' Printed folios use resource 1884979387 as the fourth argument on all seven
                    ' footer blocks.
                    Case Estructuras.dcTipoFolio.ImpresoNRM
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885002186), ResourceStringDecoder.GetString(1885015326), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014769), ResourceStringDecoder.GetString(1885014769), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014779), ResourceStringDecoder.GetString(1885014727), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014696), ResourceStringDecoder.GetString(1885014696), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014710), ResourceStringDecoder.GetString(1885014710), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014662), ResourceStringDecoder.GetString(1885014675), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014629), ResourceStringDecoder.GetString(1885014640), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))

                    ' For digital and CBB folios the fourth argument changes from block to block:
                    ' the first two and the last use 1884979332, and the four in between use
                    ' 1884979387. Editing this sequence means keeping each block's own value.
                    Case Estructuras.dcTipoFolio.DigitalCFD, Estructuras.dcTipoFolio.ImpresoCBB, Estructuras.dcTipoFolio.DigitalCFDi32, Estructuras.dcTipoFolio.DigitalCFDi33
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885002186), ResourceStringDecoder.GetString(1885015326), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014769), ResourceStringDecoder.GetString(1885014769), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014779), ResourceStringDecoder.GetString(1885014727), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014696), ResourceStringDecoder.GetString(1885014696), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014710), ResourceStringDecoder.GetString(1885014710), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014662), ResourceStringDecoder.GetString(1885014675), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014629), ResourceStringDecoder.GetString(1885014640), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))

                    ' Payroll CFDi starts with a first block that differs from the other folio
                    ' types and then adds a long run of payroll-specific footer blocks. The fourth
                    ' argument again varies per block between 1884979332 and 1884979387.
                    Case Estructuras.dcTipoFolio.NominaCFDi
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014811), ResourceStringDecoder.GetString(1885014258), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014769), ResourceStringDecoder.GetString(1885014769), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014779), ResourceStringDecoder.GetString(1885014727), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014696), ResourceStringDecoder.GetString(1885014696), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014710), ResourceStringDecoder.GetString(1885014710), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014662), ResourceStringDecoder.GetString(1885014675), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014629), ResourceStringDecoder.GetString(1885014640), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014218), ResourceStringDecoder.GetString(1885014239), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014200), ResourceStringDecoder.GetString(1885014154), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014112), ResourceStringDecoder.GetString(1885014112), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014131), ResourceStringDecoder.GetString(1885014131), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014080), ResourceStringDecoder.GetString(1885014099), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014058), ResourceStringDecoder.GetString(1885014077), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014036), ResourceStringDecoder.GetString(1885014502), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014524), ResourceStringDecoder.GetString(1885014477), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014494), ResourceStringDecoder.GetString(1885014458), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014424), ResourceStringDecoder.GetString(1885014376), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014396), ResourceStringDecoder.GetString(1885014354), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014318), ResourceStringDecoder.GetString(1885014273), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014299), ResourceStringDecoder.GetString(1885013747), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885013709), ResourceStringDecoder.GetString(1885013709), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885013721), ResourceStringDecoder.GetString(1885013669), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885013681), ResourceStringDecoder.GetString(1885013642), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885013652), ResourceStringDecoder.GetString(1885013652), mDatosDetalles, ResourceStringDecoder.GetString(1884979332))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885013663), ResourceStringDecoder.GetString(1885013663), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885013624), ResourceStringDecoder.GetString(1885013589), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885013556), ResourceStringDecoder.GetString(1885013515), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))

                End Select

                ' Payroll CFDi is not in this list, so payroll formats get none of these six
                ' footer blocks, the two positioned elements or the detail block between them.
                Select Case Me.FolioType
                    Case Estructuras.dcTipoFolio.ImpresoNRM, Estructuras.dcTipoFolio.DigitalCFD, Estructuras.dcTipoFolio.ImpresoCBB, Estructuras.dcTipoFolio.DigitalCFDi32, Estructuras.dcTipoFolio.DigitalCFDi33
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885013985), ResourceStringDecoder.GetString(1885013998), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014830), ResourceStringDecoder.GetString(1885014788), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014861), ResourceStringDecoder.GetString(1885014861), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885014877), ResourceStringDecoder.GetString(1885014887), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885013959), ResourceStringDecoder.GetString(1885013975), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFooterBlock(ResourceStringDecoder.GetString(1885013947), ResourceStringDecoder.GetString(1885013907), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        ' Id 0 marks a fixed element that does not come from an object or field
                        ' row. It is added immediately before the detail block, and a second fixed
                        ' element is added immediately after it.
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885013868), mDatosDetalles, ResourceStringDecoder.GetString(1885013841), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddDetailBlock(ResourceStringDecoder.GetString(1885013773), ResourceStringDecoder.GetString(1885013788), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885013237), mDatosDetalles, ResourceStringDecoder.GetString(1885013204), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                End Select

                ' From here to the end of this Case, blocks are added for all three object types
                ' whatever the folio type, payroll included.
                Me.AddFooterBlock(ResourceStringDecoder.GetString(1885013120), ResourceStringDecoder.GetString(1885013144), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                ' The detail blocks reuse resource pairs already used for header and footer
                ' blocks. The only difference is which Add* method receives them.
                Me.AddDetailBlock(ResourceStringDecoder.GetString(1885014779), ResourceStringDecoder.GetString(1885014727), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddDetailBlock(ResourceStringDecoder.GetString(1885014696), ResourceStringDecoder.GetString(1885014696), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddDetailBlock(ResourceStringDecoder.GetString(1885014861), ResourceStringDecoder.GetString(1885014861), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddDetailBlock(ResourceStringDecoder.GetString(1885014710), ResourceStringDecoder.GetString(1885014710), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddDetailBlock(ResourceStringDecoder.GetString(1885014662), ResourceStringDecoder.GetString(1885014675), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddDetailBlock(ResourceStringDecoder.GetString(1885014629), ResourceStringDecoder.GetString(1885014640), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddDetailBlock(ResourceStringDecoder.GetString(1885014877), ResourceStringDecoder.GetString(1885014887), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddDetailBlock(ResourceStringDecoder.GetString(1885013959), ResourceStringDecoder.GetString(1885013105), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))

            ' Labelling formats get ten summary blocks and no header-specific, footer or detail
            ' blocks. All ten share the fourth argument 1884979387.
            Case Estructuras.dcTipoObjeto.ModuloEtiquetado
                Me.AddSummaryBlock(ResourceStringDecoder.GetString(1885013071), ResourceStringDecoder.GetString(1885013028), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddSummaryBlock(ResourceStringDecoder.GetString(1885013050), ResourceStringDecoder.GetString(1885013007), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddSummaryBlock(ResourceStringDecoder.GetString(1885013477), ResourceStringDecoder.GetString(1885013477), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddSummaryBlock(ResourceStringDecoder.GetString(1885013488), ResourceStringDecoder.GetString(1885013488), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddSummaryBlock(ResourceStringDecoder.GetString(1885013502), ResourceStringDecoder.GetString(1885013502), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddSummaryBlock(ResourceStringDecoder.GetString(1885013452), ResourceStringDecoder.GetString(1885013452), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddSummaryBlock(ResourceStringDecoder.GetString(1885013465), ResourceStringDecoder.GetString(1885013417), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddSummaryBlock(ResourceStringDecoder.GetString(1885013433), ResourceStringDecoder.GetString(1885013395), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddSummaryBlock(ResourceStringDecoder.GetString(1885013351), ResourceStringDecoder.GetString(1885013319), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
                Me.AddSummaryBlock(ResourceStringDecoder.GetString(1885013292), ResourceStringDecoder.GetString(1885013310), mDatosDetalles, ResourceStringDecoder.GetString(1884979387))
        End Select

        ' Field rows are filtered only by FormatId, not by object type. Each row adds an element
        ' named from a resource prefix plus its id, with its own text column as the third argument
        ' and an empty string as the fifth.
        Using mDatosCampos As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885013268) & Me.FormatId, True)
            For Each dDatosObjeto In mDatosCampos.Rows
                ' A DBNull in the id or text column would make CStr or CLng throw here.
                Me.AddFormatElement(ResourceStringDecoder.GetString(1885012694) & CStr(dDatosObjeto.Item(ResourceStringDecoder.GetString(1884948574))), mDatosDetalles, CStr(dDatosObjeto.Item(ResourceStringDecoder.GetString(1884949251))), ResourceStringDecoder.GetString(1885012641), String.Empty, CLng(dDatosObjeto.Item(ResourceStringDecoder.GetString(1884948574))))
            Next
        End Using

        ' Fixed elements with id 0 for each object type, added after the field rows. Several are
        ' added only when _isValid is True.
        Select Case Me.ObjectType
            Case Estructuras.dcTipoObjeto.ModuloContrato
                ' When _isValid is False, a contract format gets none of these nine elements, but
                ' it still gets the two contract elements added in a later block.
                If Me._isValid Then
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885012660), mDatosDetalles, ResourceStringDecoder.GetString(1885012615), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885012630), mDatosDetalles, ResourceStringDecoder.GetString(1885012589), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885012548), mDatosDetalles, ResourceStringDecoder.GetString(1885012575), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885012538), mDatosDetalles, ResourceStringDecoder.GetString(1885012499), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885012984), mDatosDetalles, ResourceStringDecoder.GetString(1885012950), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885012916), mDatosDetalles, ResourceStringDecoder.GetString(1885012888), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885012800), mDatosDetalles, ResourceStringDecoder.GetString(1885012774), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885012752), mDatosDetalles, ResourceStringDecoder.GetString(1885012205), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885012168), mDatosDetalles, ResourceStringDecoder.GetString(1885012134), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                End If

            Case Estructuras.dcTipoObjeto.ModuloTicket
                ' The first twenty ticket elements depend on _isValid. Eight of them use the fifth
                ' argument 1885015949 instead of 1884979387.
                If Me._isValid Then
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885012098), mDatosDetalles, ResourceStringDecoder.GetString(1885012125), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885012092), mDatosDetalles, ResourceStringDecoder.GetString(1885012056), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885012020), mDatosDetalles, ResourceStringDecoder.GetString(1885011983), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885012458), mDatosDetalles, ResourceStringDecoder.GetString(1885013310), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1885015949), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885012416), mDatosDetalles, ResourceStringDecoder.GetString(1885012384), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1885015949), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885012414), mDatosDetalles, ResourceStringDecoder.GetString(1885012375), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1885015949), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885012336), mDatosDetalles, ResourceStringDecoder.GetString(1885012299), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1885015949), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885012261), mDatosDetalles, ResourceStringDecoder.GetString(1885012589), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1885015949), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885012228), mDatosDetalles, ResourceStringDecoder.GetString(1885019879), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1885015949), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885019843), mDatosDetalles, ResourceStringDecoder.GetString(1885019860), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1885015949), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885019817), mDatosDetalles, ResourceStringDecoder.GetString(1885005362), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885019777), mDatosDetalles, ResourceStringDecoder.GetString(1885019803), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885019768), mDatosDetalles, ResourceStringDecoder.GetString(1885019735), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885019699), mDatosDetalles, ResourceStringDecoder.GetString(1885019659), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885020143), mDatosDetalles, ResourceStringDecoder.GetString(1885020101), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885020120), mDatosDetalles, ResourceStringDecoder.GetString(1885020077), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885020037), mDatosDetalles, ResourceStringDecoder.GetString(1885020059), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885020014), mDatosDetalles, ResourceStringDecoder.GetString(1885019971), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885019989), mDatosDetalles, ResourceStringDecoder.GetString(1885019945), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885019914), mDatosDetalles, ResourceStringDecoder.GetString(1885019371), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1885015949), 0)
                End If
                ' These seven ticket elements are added whether or not _isValid is True. The last
                ' one is called with exactly the same arguments as the final element for document
                ' formats.
                Me.AddFormatElement(ResourceStringDecoder.GetString(1885012548), mDatosDetalles, ResourceStringDecoder.GetString(1885019879), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                Me.AddFormatElement(ResourceStringDecoder.GetString(1885019354), mDatosDetalles, ResourceStringDecoder.GetString(1885019319), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                Me.AddFormatElement(ResourceStringDecoder.GetString(1885019288), mDatosDetalles, ResourceStringDecoder.GetString(1885019249), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                Me.AddFormatElement(ResourceStringDecoder.GetString(1885019210), mDatosDetalles, ResourceStringDecoder.GetString(1885019172), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                Me.AddFormatElement(ResourceStringDecoder.GetString(1885019195), mDatosDetalles, ResourceStringDecoder.GetString(1885019156), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                Me.AddFormatElement(ResourceStringDecoder.GetString(1885019626), mDatosDetalles, ResourceStringDecoder.GetString(1885019589), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                Me.AddFormatElement(ResourceStringDecoder.GetString(1885019552), mDatosDetalles, ResourceStringDecoder.GetString(1885019579), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)

            ' The first two document elements keep the same names for every folio type, but their
            ' text and fifth arguments differ between printed, digital/CBB and CFDi 3.2, payroll
            ' and 3.3 folios.
            Case Estructuras.dcTipoObjeto.ModuloDocumento
                Select Case Me.FolioType
                    Case Estructuras.dcTipoFolio.ImpresoNRM
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885019539), mDatosDetalles, ResourceStringDecoder.GetString(1885010192), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885019491), mDatosDetalles, ResourceStringDecoder.GetString(1885019511), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)

                    Case Estructuras.dcTipoFolio.DigitalCFD, Estructuras.dcTipoFolio.ImpresoCBB
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885019539), mDatosDetalles, ResourceStringDecoder.GetString(1885010192), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885019491), mDatosDetalles, ResourceStringDecoder.GetString(1885019511), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)

                    Case Estructuras.dcTipoFolio.DigitalCFDi32, Estructuras.dcTipoFolio.NominaCFDi, Estructuras.dcTipoFolio.DigitalCFDi33
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885019539), mDatosDetalles, ResourceStringDecoder.GetString(1885019467), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885019491), mDatosDetalles, ResourceStringDecoder.GetString(1885004758), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                End Select

                ' Added for every document folio type, between the two folio-specific groups.
                Me.AddFormatElement(ResourceStringDecoder.GetString(1885019487), mDatosDetalles, ResourceStringDecoder.GetString(1885019444), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)

                Select Case Me.FolioType
                    ' Payroll CFDi is not in this list, so payroll documents skip these eleven
                    ' elements. Elements with the same names are added for contract and ticket
                    ' formats in other branches, with arguments that are not always the same.
                    Case Estructuras.dcTipoFolio.ImpresoNRM, Estructuras.dcTipoFolio.DigitalCFD, Estructuras.dcTipoFolio.ImpresoCBB, Estructuras.dcTipoFolio.DigitalCFDi32, Estructuras.dcTipoFolio.DigitalCFDi33
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885012984), mDatosDetalles, ResourceStringDecoder.GetString(1885012950), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885019409), mDatosDetalles, ResourceStringDecoder.GetString(1885018866), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018835), mDatosDetalles, ResourceStringDecoder.GetString(1885018797), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018767), mDatosDetalles, ResourceStringDecoder.GetString(1885012056), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018738), mDatosDetalles, ResourceStringDecoder.GetString(1885011983), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018708), mDatosDetalles, ResourceStringDecoder.GetString(1885018676), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018651), mDatosDetalles, ResourceStringDecoder.GetString(1885019127), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885019042), mDatosDetalles, ResourceStringDecoder.GetString(1885019071), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885019038), mDatosDetalles, ResourceStringDecoder.GetString(1885019004), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018971), mDatosDetalles, ResourceStringDecoder.GetString(1885018928), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018890), mDatosDetalles, ResourceStringDecoder.GetString(1885018337), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                End Select

                ' These last two document elements are added for every folio type.
                Me.AddFormatElement(ResourceStringDecoder.GetString(1885018311), mDatosDetalles, ResourceStringDecoder.GetString(1885018332), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                Me.AddFormatElement(ResourceStringDecoder.GetString(1885019552), mDatosDetalles, ResourceStringDecoder.GetString(1885019579), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
        End Select

        ' Shared by document and ticket formats, so a ticket with a digital folio type gets the
        ' same elements here as a document does.
        Select Case Me.ObjectType
            Case Estructuras.dcTipoObjeto.ModuloDocumento, Estructuras.dcTipoObjeto.ModuloTicket
                Select Case Me.FolioType
                    ' Printed folios add three elements with fifth argument 1884979387.
                    Case Estructuras.dcTipoFolio.ImpresoNRM
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018298), mDatosDetalles, ResourceStringDecoder.GetString(1885010229), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018250), mDatosDetalles, ResourceStringDecoder.GetString(1885018266), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018225), mDatosDetalles, ResourceStringDecoder.GetString(1885018176), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)

                    ' DigitalCFD adds one element more than ImpresoNRM and uses 1884979332 on the
                    ' first two.
                    Case Estructuras.dcTipoFolio.DigitalCFD
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018298), mDatosDetalles, ResourceStringDecoder.GetString(1885010229), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018198), mDatosDetalles, ResourceStringDecoder.GetString(1885018157), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018250), mDatosDetalles, ResourceStringDecoder.GetString(1885018266), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018225), mDatosDetalles, ResourceStringDecoder.GetString(1885018176), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)

                    ' ImpresoCBB adds the same three element names as ImpresoNRM, but all with
                    ' fifth argument 1884979332.
                    Case Estructuras.dcTipoFolio.ImpresoCBB
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018298), mDatosDetalles, ResourceStringDecoder.GetString(1885010229), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018250), mDatosDetalles, ResourceStringDecoder.GetString(1885018266), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018225), mDatosDetalles, ResourceStringDecoder.GetString(1885018176), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)

                    ' The CFDi 3.2, payroll and 3.3 folio types add six elements. The first uses a
                    ' different text resource from the other folio types, and the fifth argument
                    ' varies per element.
                    Case Estructuras.dcTipoFolio.DigitalCFDi32, Estructuras.dcTipoFolio.NominaCFDi, Estructuras.dcTipoFolio.DigitalCFDi33
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018298), mDatosDetalles, ResourceStringDecoder.GetString(1885018123), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018143), mDatosDetalles, ResourceStringDecoder.GetString(1885018613), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018198), mDatosDetalles, ResourceStringDecoder.GetString(1885018157), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018568), mDatosDetalles, ResourceStringDecoder.GetString(1885018533), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018250), mDatosDetalles, ResourceStringDecoder.GetString(1885018266), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018225), mDatosDetalles, ResourceStringDecoder.GetString(1885018176), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                End Select

                ' Payroll CFDi is excluded again. Inside this group, one element depends on
                ' _isValid and the other six do not.
                Select Case Me.FolioType
                    Case Estructuras.dcTipoFolio.ImpresoNRM, Estructuras.dcTipoFolio.DigitalCFD, Estructuras.dcTipoFolio.ImpresoCBB, Estructuras.dcTipoFolio.DigitalCFDi32, Estructuras.dcTipoFolio.DigitalCFDi33
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885012660), mDatosDetalles, ResourceStringDecoder.GetString(1885012615), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885012630), mDatosDetalles, ResourceStringDecoder.GetString(1885012589), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        If Me._isValid Then
                            Me.AddFormatElement(ResourceStringDecoder.GetString(1885018505), mDatosDetalles, ResourceStringDecoder.GetString(1885018473), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        End If
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018441), mDatosDetalles, ResourceStringDecoder.GetString(1885018403), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885018426), mDatosDetalles, ResourceStringDecoder.GetString(1885018387), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885017833), mDatosDetalles, ResourceStringDecoder.GetString(1885017855), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885017823), mDatosDetalles, ResourceStringDecoder.GetString(1885017789), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                End Select

                ' Added for every document and ticket folio type, payroll included.
                Me.AddFormatElement(ResourceStringDecoder.GetString(1885017758), mDatosDetalles, ResourceStringDecoder.GetString(1885017718), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
        End Select

        ' The final group of fixed elements: two for contracts, up to four for tickets when
        ' _isValid is True, and folio-specific elements plus two closing ones for documents.
        Select Case Me.ObjectType
            Case Estructuras.dcTipoObjeto.ModuloContrato
                Me.AddFormatElement(ResourceStringDecoder.GetString(1885017678), mDatosDetalles, ResourceStringDecoder.GetString(1885017689), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                Me.AddFormatElement(ResourceStringDecoder.GetString(1885017655), mDatosDetalles, ResourceStringDecoder.GetString(1885017618), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)

            Case Estructuras.dcTipoObjeto.ModuloTicket
                ' With _isValid False, a ticket gets nothing from this group.
                If Me._isValid Then
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885018097), mDatosDetalles, ResourceStringDecoder.GetString(1885018060), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885018044), mDatosDetalles, ResourceStringDecoder.GetString(1885018005), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885017963), mDatosDetalles, ResourceStringDecoder.GetString(1885017928), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                    Me.AddFormatElement(ResourceStringDecoder.GetString(1885017904), mDatosDetalles, ResourceStringDecoder.GetString(1885017872), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                End If

            Case Estructuras.dcTipoObjeto.ModuloDocumento
                ' Printed-folio documents match none of these cases and get only the two closing
                ' elements that follow the inner Select.
                Select Case Me.FolioType
                    Case Estructuras.dcTipoFolio.DigitalCFD
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885017326), mDatosDetalles, ResourceStringDecoder.GetString(1885017289), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885017252), mDatosDetalles, ResourceStringDecoder.GetString(1885017277), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885017237), mDatosDetalles, ResourceStringDecoder.GetString(1885017201), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885017165), mDatosDetalles, ResourceStringDecoder.GetString(1885017122), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        ' GridSpacingY holds mConceptosConSello. When it is 0, two more DigitalCFD
                        ' elements are added. For example, mConceptosConSello = 1 skips both and
                        ' goes straight on to the three elements after the If.
                        If Me.GridSpacingY = 0 Then
                            Me.AddFormatElement(ResourceStringDecoder.GetString(1885017105), mDatosDetalles, ResourceStringDecoder.GetString(1885017576), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                            Me.AddFormatElement(ResourceStringDecoder.GetString(1885017596), mDatosDetalles, ResourceStringDecoder.GetString(1885017557), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        End If
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885017515), mDatosDetalles, ResourceStringDecoder.GetString(1885004758), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885017472), mDatosDetalles, ResourceStringDecoder.GetString(1885017495), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885017460), mDatosDetalles, ResourceStringDecoder.GetString(1885017422), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)

                    ' ImpresoCBB has no GridSpacingY check. It adds seven elements, four of whose
                    ' names also appear in the DigitalCFD list.
                    Case Estructuras.dcTipoFolio.ImpresoCBB
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885017326), mDatosDetalles, ResourceStringDecoder.GetString(1885017289), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885017384), mDatosDetalles, ResourceStringDecoder.GetString(1885017346), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885016813), mDatosDetalles, ResourceStringDecoder.GetString(1885016775), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885017515), mDatosDetalles, ResourceStringDecoder.GetString(1885004758), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885017472), mDatosDetalles, ResourceStringDecoder.GetString(1885017495), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885017460), mDatosDetalles, ResourceStringDecoder.GetString(1885017422), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885016750), mDatosDetalles, ResourceStringDecoder.GetString(1885008168), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)

                    ' The largest group. Three more elements are added only when GridSpacingY is
                    ' 0, and the last eight use fifth argument 1885015879.
                    Case Estructuras.dcTipoFolio.DigitalCFDi32, Estructuras.dcTipoFolio.NominaCFDi, Estructuras.dcTipoFolio.DigitalCFDi33
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885017237), mDatosDetalles, ResourceStringDecoder.GetString(1885016761), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885016732), mDatosDetalles, ResourceStringDecoder.GetString(1885016702), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885016670), mDatosDetalles, ResourceStringDecoder.GetString(1885016628), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        If Me.GridSpacingY = 0 Then
                            Me.AddFormatElement(ResourceStringDecoder.GetString(1885017105), mDatosDetalles, ResourceStringDecoder.GetString(1885017576), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                            Me.AddFormatElement(ResourceStringDecoder.GetString(1885017060), mDatosDetalles, ResourceStringDecoder.GetString(1885017027), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                            Me.AddFormatElement(ResourceStringDecoder.GetString(1885016993), mDatosDetalles, ResourceStringDecoder.GetString(1885017022), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        End If
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885016986), mDatosDetalles, ResourceStringDecoder.GetString(1885016940), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885016958), mDatosDetalles, ResourceStringDecoder.GetString(1885016920), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        ' This name is also added for DigitalCFD and ImpresoCBB, but here its text
                        ' argument is a different resource.
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885017515), mDatosDetalles, ResourceStringDecoder.GetString(1885019511), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885017472), mDatosDetalles, ResourceStringDecoder.GetString(1885016882), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885017460), mDatosDetalles, ResourceStringDecoder.GetString(1885017422), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885016750), mDatosDetalles, ResourceStringDecoder.GetString(1885008168), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885016846), mDatosDetalles, ResourceStringDecoder.GetString(1885016295), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885016317), mDatosDetalles, ResourceStringDecoder.GetString(1885016284), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885016250), mDatosDetalles, ResourceStringDecoder.GetString(1885014376), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1885015879), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885016206), mDatosDetalles, ResourceStringDecoder.GetString(1885016168), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1885015879), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885016191), mDatosDetalles, ResourceStringDecoder.GetString(1885016149), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1885015879), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885016104), mDatosDetalles, ResourceStringDecoder.GetString(1885016066), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1885015879), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885016548), mDatosDetalles, ResourceStringDecoder.GetString(1885016573), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1885015879), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885016538), mDatosDetalles, ResourceStringDecoder.GetString(1885016497), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1885015879), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885016456), mDatosDetalles, ResourceStringDecoder.GetString(1885016418), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1885015879), 0)
                        Me.AddFormatElement(ResourceStringDecoder.GetString(1885016391), mDatosDetalles, ResourceStringDecoder.GetString(1885016353), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1885015879), 0)
                End Select

                ' The same two element names as the contract closing pair. For documents, the
                ' first one takes fifth argument 1884979332 instead of 1884979387.
                Me.AddFormatElement(ResourceStringDecoder.GetString(1885017678), mDatosDetalles, ResourceStringDecoder.GetString(1885017689), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979332), 0)
                Me.AddFormatElement(ResourceStringDecoder.GetString(1885017655), mDatosDetalles, ResourceStringDecoder.GetString(1885017618), ResourceStringDecoder.GetString(1885013818), ResourceStringDecoder.GetString(1884979387), 0)
        End Select

        ' Runs only after every element has been added, and with layout still suspended, so any
        ' removal it makes happens in the same layout pass.
        Me.BorrarObjetos(False)
        ' Matches the SuspendLayout call near the top and applies the new panel size and all added
        ' controls together.
        Me.ResumeLayout()

        ' The details table was not created in a Using block, so it is disposed here, once the
        ' last Add* call that reads it has returned.
        mDatosDetalles.Dispose()
        mDatosDetalles = Nothing
    End Sub
#End Region
End Class
