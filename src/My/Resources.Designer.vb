Option Strict On
Option Explicit On


Namespace My
    '''<summary>
    '''  Une classe de ressource fortement typée destinée, entre autres, à la consultation des chaînes localisées.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Retourne l'instance ResourceManager mise en cache utilisée par cette classe.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Collector.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Remplace la propriété CurrentUICulture du thread actuel pour toutes
        '''  les recherches de ressources à l'aide de cette classe de ressource fortement typée.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image01() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿬", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image02() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀀", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image03() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀩", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image04() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿇", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image05() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿒", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image06() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿍", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image07() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀭", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image08() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿏", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image09() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿌", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀓", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image11() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀁", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image12() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿯", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image13() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿢", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image14() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿐", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀟", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿅", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image17() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿎", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image18() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀸", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image19() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿶", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀃", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image21() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿹", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image22() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀌", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image23() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿵", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿛", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image25() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿤", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀔", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image27() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀄", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image28() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿪", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image29() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀜", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image30() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿻", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image31() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀹", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀨", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image33() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿝", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image34() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿮", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image35() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿜", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image36() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("꿭", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image37() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀰", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image38() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀻", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image39() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀘", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀤", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image41() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀍", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image42() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀂", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image43() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀧", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image44() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀴", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image45() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀱", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image46() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("뀊", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Splash_fx() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Splash_fx", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Background() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Background", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property btn_loupe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("btn_loupe", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property byn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("byn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property fond_apercu() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fond_apercu", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property librairie_vide() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("librairie_vide", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property annuaire_vide() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("annuaire_vide", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property parcourir() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("parcourir", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property plus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("plus", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property premiere_page() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("premiere_page", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property bookmark() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bookmark", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Apply() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Apply", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property fleche_haut() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fleche_haut", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property fleche_bas() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fleche_bas", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property fleche_gauche() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fleche_gauche", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property fleche_droite() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fleche_droite", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Button_Cancel_icon_modif() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Button_Cancel_icon_modif", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image_CP01() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_CP01", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image_CP02() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_CP02", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image_Million() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_Million", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image_P01() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_P01", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image_P02() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_P02", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image_Vide() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_Vide", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Image_intro_vide() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_intro_vide", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Pas_Dispo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pas_Dispo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Pas_Image() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pas_Image", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Woman_Work_In_Progress_Graphic_small() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Woman_Work_In_Progress_Graphic_small", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property croix_rouge() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("croix_rouge", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property ficheneant() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ficheneant", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property fullscreen_restore_32_pix() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fullscreen_restore_32_pix", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property ir_green_i_image() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ir_green_i_image", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property ir_red_image() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ir_red_image", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property logo_slide_min() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("logo_slide_min", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property mystatic() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mystatic", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
