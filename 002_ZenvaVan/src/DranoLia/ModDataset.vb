Namespace DranoLia

    ''' <summary>
    ''' Members of a Module are shared, so dsFileDetails lives as long as the program does.
    ''' SetSaveSearchDs fills and returns that one instance. Schema_dataset and SetCheckincheckoutDS
    ''' each build a fresh DataSet on every call.
    ''' </summary>
    Module ModDataset

        ''' <summary>
        ''' Shared by the whole module. SetSaveSearchDs adds its tables to this one instance.
        ''' </summary>
        Private dsFileDetails As New DataSet

        ''' <summary>
        ''' Builds empty tables shaped by query schemas, plus three extra path columns with no
        ''' database source. Returns Nothing if any step throws.
        ''' </summary>
        Public Function Schema_dataset() As DataSet
            Try
                Dim Ds As New DataSet
                Dim dc As DataColumn
                ' The code below refers to columns of this select list by position as well as by
                ' name. Reordering the list changes which column Columns(0) means for AllowDBNull
                ' and MaxLength.
                Dim sqlstr As String = "select Fileversion.FileID,container.FileName,Container.FolderID, Container.FileDesc,container.VersionNote,container.FileSize,Container.SELFDELETEFLAG,  Container.Thumbnail,Container.LinkTo,Container.Notes,Container.PageCount,Container.OCR_FLAG from Container,FileVersion  where  container.Fileid = SUBSTRLEN(fileversion.fileid,0,10)"
                ' The next lines read Ds.Tables("Container"), so this call must leave a table of
                ' that name in Ds. If it does not, the lookup yields Nothing, the next line
                ' throws, and the whole function returns Nothing.
                objDB.cmdSchema(sqlstr, Ds, "Container")
                ' These columns are opened to nulls, so rows can be added without values for them.
                Ds.Tables("Container").Columns(0).AllowDBNull = True
                Ds.Tables("Container").Columns("SELFDELETEFLAG").AllowDBNull = True
                ' Column 0 is FileVersion.FileID, and it is limited to 20 characters.
                Ds.Tables("Container").Columns(0).MaxLength = 20
                ' Columns created without a type default to String.
                dc = New DataColumn("SFilePath")
                ' These three columns are appended after the schema columns and get no value from
                ' any query. Code that fills rows must set them itself.
                Ds.Tables("Container").Columns.Add(dc)
                dc = New DataColumn("ParentFolderPath")
                Ds.Tables("Container").Columns.Add(dc)
                dc = New DataColumn("DestinationFilePath")
                Ds.Tables("Container").Columns.Add(dc)

                sqlstr = "select * from folderprofile"
                objDB.cmdSchema(sqlstr, Ds, "FolderProfile")

                sqlstr = "select * from fileprofile"
                objDB.cmdSchema(sqlstr, Ds, "FileProfile")
                ' Column lookup ignores case when only one column matches, so "fileid" finds
                ' FileID. If no column matches, Columns returns Nothing and setting AllowDBNull
                ' throws into the Catch.
                Ds.Tables("FileProfile").Columns("fileid").AllowDBNull = True
                Ds.Tables("FileProfile").Columns("propertyid").AllowDBNull = True
                Ds.Tables("FileProfile").Columns("PropertyValue").AllowDBNull = True

                ' The table is named "Audit", not after its source table, so callers must look it
                ' up as "Audit".
                sqlstr = "select * from audittrail"
                objDB.cmdSchema(sqlstr, Ds, "Audit")
                Return Ds
            Catch ex As Exception
                ' The exception is logged but not rethrown. Every caller must check the result for
                ' Nothing instead of catching an error.
                WriteLog(ex.ToString())
                If Show_Error Then MessageBox.Show(ex.ToString())
            Finally

            End Try
        End Function

        ''' <summary>
        ''' A second call finds SAVESEARCH already present. Tables.Add then throws, the error is
        ''' logged and Nothing is returned.
        ''' </summary>
        Public Function SetSaveSearchDs() As DataSet
            ' If a step after the first Tables.Add fails, the tables already added stay in the
            ' shared dataset. Every later call then fails at that first Add.
            Try
                ' In VB, pk(0) declares an array with upper bound 0, which holds exactly one
                ' column. That gives a single-column primary key.
                Dim pk(0) As DataColumn
                Dim dc As DataColumn
                dsFileDetails.Tables.Add("SAVESEARCH")
                ' Each column here is created without a type, so every value, including FROM_DT,
                ' THROUGH_DT and FSIZE, is stored and compared as text.
                dc = New DataColumn("SSNO")
                ' Table lookup by name ignores case when only one table matches, so "SaveSearch"
                ' finds SAVESEARCH.
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("SSNAME")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("CONDFLG")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("SFNAME")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("SDESC")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("SCONT")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("SVERSION")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("SNOTE")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("SPATH")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("FILECREATED")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("CHECKEDBY")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("FROM_DT")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("THROUGH_DT")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("FILEMODE")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("DAYS")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("SIZEMODE")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("FSIZE")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("OWNERID")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("ADVSEARCH")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("STEXT")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("Version")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("SEARCHTEXT")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("FLAGNAME")
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                dc = New DataColumn("SearchTab")
                ' SearchTab becomes the primary key, so each value must be unique and non-null.
                ' Adding a duplicate row throws.
                pk(0) = dc
                dsFileDetails.Tables("SaveSearch").Columns.Add(dc)
                ' PrimaryKey is assigned only after SearchTab has been added to the table. A key
                ' column must belong to the table it keys, or the assignment throws.
                dsFileDetails.Tables("SaveSearch").PrimaryKey = pk

                ' SSPROFILE has no key, so any number of rows may share an SSNO.
                dsFileDetails.Tables.Add("SSPROFILE")

                ' SSPROFILE shares SSNO and SearchTab column names with SAVESEARCH. No
                ' DataRelation or constraint is defined, so nothing checks that its rows match a
                ' SAVESEARCH row.
                dc = New DataColumn("SSNO")
                dsFileDetails.Tables("SSPROFILE").Columns.Add(dc)
                dc = New DataColumn("ProfileID")
                dsFileDetails.Tables("SSPROFILE").Columns.Add(dc)
                dc = New DataColumn("PropertyID")
                dsFileDetails.Tables("SSPROFILE").Columns.Add(dc)
                dc = New DataColumn("Condition")
                dsFileDetails.Tables("SSPROFILE").Columns.Add(dc)
                dc = New DataColumn("PropertyValue")
                dsFileDetails.Tables("SSPROFILE").Columns.Add(dc)
                dc = New DataColumn("SearchTab")
                dsFileDetails.Tables("SSPROFILE").Columns.Add(dc)
                dc = New DataColumn("Criteria")
                dsFileDetails.Tables("SSPROFILE").Columns.Add(dc)
                dc = New DataColumn("WithAbove")
                dsFileDetails.Tables("SSPROFILE").Columns.Add(dc)
                ' The module field itself is returned, not a copy. Rows one caller adds or deletes
                ' are seen by every other holder of this dataset.
                Return dsFileDetails
            Catch ex As Exception
                WriteLog(ex.ToString())
                If Show_Error Then MessageBox.Show(ex.ToString())
            Finally
            End Try
        End Function

        ''' <summary>
        ''' Returns a new dataset on every call. Its Container table is separate from the one
        ''' Schema_dataset builds and holds only string columns.
        ''' </summary>
        Public Function SetCheckincheckoutDS() As DataSet
            ' Unlike SetSaveSearchDs, this touches no shared state. Repeated calls cannot collide
            ' on table names.
            Try
                Dim Ds As New DataSet
                Dim dc As DataColumn
                Ds.Tables.Add("Container")
                ' Type.GetType("System.String") resolves to the same type as GetType(String). Each
                ' column is typed String explicitly rather than by default.
                dc = New DataColumn("ID", Type.GetType("System.String"))
                Ds.Tables("Container").Columns.Add(dc)
                dc = New DataColumn("parenttag", Type.GetType("System.String"))
                Ds.Tables("Container").Columns.Add(dc)
                dc = New DataColumn("Name", Type.GetType("System.String"))
                Ds.Tables("Container").Columns.Add(dc)
                dc = New DataColumn("filedesc", Type.GetType("System.String"))
                Ds.Tables("Container").Columns.Add(dc)
                dc = New DataColumn("Auditflag", Type.GetType("System.String"))
                Ds.Tables("Container").Columns.Add(dc)
                dc = New DataColumn("versionFlag", Type.GetType("System.String"))
                Ds.Tables("Container").Columns.Add(dc)
                dc = New DataColumn("path", Type.GetType("System.String"))
                Ds.Tables("Container").Columns.Add(dc)
                ' size is text, so sorting on it compares characters, not numbers. For example,
                ' "9" sorts after "10" because '9' is greater than '1'.
                dc = New DataColumn("size", Type.GetType("System.String"))
                Ds.Tables("Container").Columns.Add(dc)
                dc = New DataColumn("LinkTo", Type.GetType("System.String"))
                Ds.Tables("Container").Columns.Add(dc)
                Return Ds
            Catch ex As Exception
                WriteLog(ex.ToString())
                ' With no Return in the Catch, the function returns Nothing after the error is
                ' logged and, if Show_Error is set, shown.
                If Show_Error Then MsgBox(ex.ToString())
            End Try
        End Function

    End Module


End Namespace
