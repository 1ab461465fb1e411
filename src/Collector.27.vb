Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Imports System.IO
Imports DAO

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

#Region "Déclaration Variables Globales"

#End Region

    '网站更改 Modification d'un site
    '============================
    ' The restore button (disabled while this runs, as a backup or a reset enables it): the binder's
    ' saved copy is put back in service (the same steps as Collector.48's switch, on hidden strings).
    Private Sub ModifierSite(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Bouton_Restaurer.Click 'обновлени BHI
        Dim strSaveMSI As String
        strSaveMSI = a.f.뀫
        ' With no sender, strSaveMSI keeps its default for the final check.
        If Not IsNothing(eventSender) Then
            strSaveMSI = CStr(CallByName(eventSender, a.f.꿐뀼, CallType.Get))
        End If

        뀀뀊.Text = a.f.뀫
        Bouton_Restaurer.Enabled = False

        '清除BHI的连接 disonnect BHI
        If System.IO.File.Exists(zf) Then
            BddTimbres.Close()
        End If
        '如存在该网站的信息，复制到PIMS文件然后链接
        'Copy site file + attach it
        If System.IO.File.Exists(Dossier_Appli & a.f.꿢꿥 & Trim(Str(Index_Classeur_Courant)) & a.f.꿢뀒) Then
            ' Overwrites the previous working copy on every switch.
            System.IO.File.Copy(Dossier_Appli & a.f.꿢꿥 & Trim(Str(Index_Classeur_Courant)) & a.f.꿢뀒, Dossier_Appli & a.f.꿢꿒, True)

            뀀뀊.Text = zf & a.f.꿎꿾
            '检查PIMS文件的格式
            Dim MyEngine As New DAO.DBEngineClass
            Dim MyDB As DAO.Database '定义db变量
            MyDB = MyEngine.Workspaces(0).OpenDatabase(System.Windows.Forms.Application.StartupPath & a.f.꿢꿒)
            Try
                ' Raises DAO's per-file lock limit to 100000 so the structure changes below don't
                ' fail on large tables.
                MyEngine.SetOption(DAO.SetOptionEnum.dbMaxLocksPerFile, 100000)
                '得到苗圃地域的长度 Get nursery name size
                '更新数据库的结构 Modify size of fields
                ' Only while the field is still a 16-byte GUID (as Collector.10 and 48 test it).
                If MyDB.TableDefs(a.f.뀶).Fields(a.f.꿢꿔).Size = 16 Then
                    MyDB.Execute(a.f.꿢뀯)
                    MyDB.Execute(a.f.꿢꿱)
                    MyDB.Execute(a.f.꿢꿓)
                End If
                MyDB.Close()
            Catch ex As Exception
                ' A failed statement is swallowed, but the database is still closed before OLE DB
                ' reconnects.
                MyDB.Close()
            End Try

            '更新BHI
            BddTimbres = New System.Data.OleDb.OleDbConnection(a.f.꿢뀑)
            BddTimbres.Open()

            Dim PathPin_Out, PathPin_In As Object
            PathPin_Out = Dossier_Appli & a.f.꿢뀏 & CheckedList_Collections.SelectedIndex & a.f.꿢뀶
            PathPin_In = Dossier_Appli & a.f.꿢뀏 & CheckedList_Collections.SelectedIndex & a.f.꿎꿖
            ' The pending file is copied over the target and then deleted, so it is applied once.
            ' If absent, the current file stays.
            If File.Exists(PathPin_In) Then
                File.Copy(PathPin_In, PathPin_Out, True)
                System.IO.File.Delete(PathPin_In)
            End If

            zq = a.f.꿎뀯
            Chargement_Choix()
            Classeur_Choix_Ville_Charge()
            Classeur_Choix_Annee_Charge()
            Classeur_Choix_Thematique_Classeur_Charge()
            Creer_Xml_Theme()
        Else '如不存在该网站，建立新网站

            뀀뀊.Text = a.f.꿎뀬 & Trim(Str(Index_Classeur_Courant)) & a.f.꿎꿨

            '连接BHI
            BddTimbres = New System.Data.OleDb.OleDbConnection(a.f.꿢뀑)
            BddTimbres.Open()

        End If
        MajProgBar(0.2)
        Timer_025.Start()
        뀀뀧.Enabled = False '网站不可更改
        Bouton_Restaurer.Enabled = True
        꿍뀕 = True
        꿍뀷 = True
        꿍꿋 = True
        If strSaveMSI = a.f.꿯꿤 Then
            Onglets.SelectedIndex = 1
        End If

    End Sub


End Class
