Namespace My.Resources

    ''' <summary>
    ''' The program's own resources (pictures, icons, page fragments), read as members of My.Resources.
    ''' Pictures are plain blank bitmaps of the size the controls show them at, icons the plain
    ''' application icon, and the page fragments the plainest markup that closes what the pages open:
    ''' a header starts the body, a script header starts the script that holds the data written after
    ''' it, and each footer closes what its header opened.
    ''' </summary>
    Friend Module Resources

        Private Function Blank(ByVal width As Integer, ByVal height As Integer) As Bitmap
            Return New Bitmap(width, height)
        End Function

    #Region "Pictures"

        Friend ReadOnly Property ExpandIcon As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property CollapseIcon As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property RestoreIcon As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property MaximizeIcon As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property tick As Bitmap
            Get
                Return Blank(50, 50)
            End Get
        End Property

        Friend ReadOnly Property LoadingImage As Bitmap
            Get
                Return Blank(130, 130)
            End Get
        End Property

        Friend ReadOnly Property ebf As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property fcl As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property LoadBitmap8 As Bitmap
            Get
                Return Blank(48, 48)
            End Get
        End Property

        Friend ReadOnly Property Dismiss3216 As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property lemma_arrows1 As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property LexicalImage As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property ManyDocs As Bitmap
            Get
                Return Blank(130, 130)
            End Get
        End Property

        Friend ReadOnly Property OneDoc As Bitmap
            Get
                Return Blank(130, 130)
            End Get
        End Property

        Friend ReadOnly Property Header As Bitmap
            Get
                Return Blank(130, 130)
            End Get
        End Property

        Friend ReadOnly Property Close2_22 As Bitmap
            Get
                Return Blank(22, 22)
            End Get
        End Property

        Friend ReadOnly Property CollapseImage As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property ExpandImage As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property arrow_down As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property arrow_up As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property HomeImage As Bitmap
            Get
                Return Blank(48, 48)
            End Get
        End Property

        Friend ReadOnly Property HomeImageLocked As Bitmap
            Get
                Return Blank(48, 48)
            End Get
        End Property

        Friend ReadOnly Property ok_24_ok_24__1_ As Bitmap
            Get
                Return Blank(24, 24)
            End Get
        End Property

        Friend ReadOnly Property BackImage As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property FormOptionsOff As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property FormOptionsOn As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Copy As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

    #End Region

    #Region "Icons"

        Friend ReadOnly Property PROGcorpus As Icon
            Get
                Return SystemIcons.Application
            End Get
        End Property

        Friend ReadOnly Property PROGDataImportAsInput As Icon
            Get
                Return SystemIcons.Application
            End Get
        End Property

        Friend ReadOnly Property PROGnopos As Icon
            Get
                Return SystemIcons.Application
            End Get
        End Property

        Friend ReadOnly Property PROGtt As Icon
            Get
                Return SystemIcons.Application
            End Get
        End Property

        Friend ReadOnly Property PROGcorpus3 As Icon
            Get
                Return SystemIcons.Application
            End Get
        End Property

        Friend ReadOnly Property PROGcorpus4 As Icon
            Get
                Return SystemIcons.Application
            End Get
        End Property

    #End Region

    #Region "Page fragments"

        Private Const BodyStart As String = "<html><head><meta charset=""utf-8""></head><body>"
        Private Const BodyEnd As String = "</body></html>"
        Private Const ScriptStart As String = "<script>"
        Private Const ScriptEnd As String = "</script></body></html>"

        ''' <summary>
        ''' Put before the table rows of DataTools.ExportTableToPage.
        ''' </summary>
        Friend ReadOnly Property ChartHeader As String
            Get
                Return BodyStart
            End Get
        End Property

        Friend ReadOnly Property ChartFooter As String
            Get
                Return BodyEnd
            End Get
        End Property

        Friend ReadOnly Property HtmlHeader As String
            Get
                Return BodyStart
            End Get
        End Property

        Friend ReadOnly Property HtmlFooter As String
            Get
                Return BodyEnd
            End Get
        End Property

        Friend ReadOnly Property HtmlHeaderItalian As String
            Get
                Return BodyStart
            End Get
        End Property

        Friend ReadOnly Property HtmlFooterItalian As String
            Get
                Return BodyEnd
            End Get
        End Property

        Friend ReadOnly Property HtmlHeaderAlternate As String
            Get
                Return BodyStart
            End Get
        End Property

        Friend ReadOnly Property HtmlFooterAlternate As String
            Get
                Return BodyEnd
            End Get
        End Property

        Friend ReadOnly Property NetworkGraphScript As String
            Get
                Return ScriptStart
            End Get
        End Property

        Friend ReadOnly Property NetworkGraphFooter As String
            Get
                Return ScriptEnd
            End Get
        End Property

        Friend ReadOnly Property TreeGraphScript As String
            Get
                Return ScriptStart
            End Get
        End Property

        Friend ReadOnly Property TreeGraphFooter As String
            Get
                Return ScriptEnd
            End Get
        End Property

        Friend ReadOnly Property DendrogramScript As String
            Get
                Return ScriptStart
            End Get
        End Property

        Friend ReadOnly Property DendrogramFooter As String
            Get
                Return ScriptEnd
            End Get
        End Property

        Friend ReadOnly Property RadialTreeScript As String
            Get
                Return ScriptStart
            End Get
        End Property

        Friend ReadOnly Property RadialTreeFooter As String
            Get
                Return ScriptEnd
            End Get
        End Property

        Friend ReadOnly Property ClusterTreeScript As String
            Get
                Return ScriptStart
            End Get
        End Property

        Friend ReadOnly Property ClusterTreeFooter As String
            Get
                Return ScriptEnd
            End Get
        End Property

        ''' <summary>
        ''' The script header of the language-profile page (MainForm9.ProfileReport); GetProfileLabelNames closes it.
        ''' </summary>
        Friend ReadOnly Property GetVersionInfo As String
            Get
                Return ScriptStart
            End Get
        End Property

        Friend ReadOnly Property GetProfileLabelNames As String
            Get
                Return ScriptEnd
            End Get
        End Property

        ''' <summary>
        ''' The script header of the field-report page (ReportExporter.NetworkPage); fbu closes it.
        ''' </summary>
        Friend ReadOnly Property ebv As String
            Get
                Return ScriptStart
            End Get
        End Property

        Friend ReadOnly Property fbu As String
            Get
                Return ScriptEnd
            End Get
        End Property

        ''' <summary>
        ''' The table of corpora offered by FormTabDemo, read through DataSet.ReadXml: four columns,
        ''' the first holding the corpus kind that picks the row's icon. It lists one entry, of kind
        ''' CORPUS, with no name: no demo corpus comes with the program.
        ''' </summary>
        Friend ReadOnly Property getXMLtab As String
            Get
                Return "<Corpora><Corpus><Kind>CORPUS</Kind><Name></Name><Language></Language><Description></Description></Corpus></Corpora>"
            End Get
        End Property

    #End Region

    End Module

End Namespace
