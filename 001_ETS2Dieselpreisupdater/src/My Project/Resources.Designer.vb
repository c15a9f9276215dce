Namespace My.Resources

    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ETS2_Dieselpreisupdater.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>Hintergrundbild der Formulare.</summary>
        Friend ReadOnly Property diesel_bg() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("diesel_bg"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>Sprachdatei, die sprache_initialisieren als Multilanguage.txt schreibt.</summary>
        Friend ReadOnly Property Multilanguage() As String
            Get
                Return ResourceManager.GetString("Multilanguage")
            End Get
        End Property

        '''<summary>Mod-Archiv mit den Länderdateien (def/country/*.sii).</summary>
        Friend ReadOnly Property zDieselpreise() As Byte()
            Get
                Return CType(ResourceManager.GetObject("zDieselpreise"), Byte())
            End Get
        End Property

        '''<summary>Mod-Archiv für die Realism Mods.</summary>
        Friend ReadOnly Property zDieselpreise_extended() As Byte()
            Get
                Return CType(ResourceManager.GetObject("zDieselpreise_extended"), Byte())
            End Get
        End Property
    End Module
End Namespace
