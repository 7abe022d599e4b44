/*
 * Reads an SMD MDB file through the Jet OLE DB provider and turns its item tree into OpenRoads
 * content. SMD_ITEM is walked in ID order: category rows build folder paths in a dictionary, and
 * other rows become a FeatureDefinition plus one FeatureSymbology per linear or point element
 * template found in SMD_LINEAR_LEVEL_SYMBOLOGY. The result is two ContentManagement entries:
 * definitions sorted by path and then name, followed by symbologies in reading order. Items whose
 * geometry is flagged but has no matching template are left out and reported by appending to the
 * main form's status box. MapTMAttributeType converts the DTM_CONTROL code into the attribute-type
 * number written to each definition.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Bentley.OpenRoads.ContentManagementShuttle;

namespace SMDFeatures_To_ORDFeatures
{
    //MDB class
    public class MDBData
    {
        /// <summary>
        /// This class will read the SMD MDB File and create a list of Feature Definitions and Symbologies
        /// </summary>
        public static List<ContentManagement> ExtractORContent(string MDBFileName, DataOption OptionForLoad)
        {
            // This check sits outside the try, so a missing file reaches the caller as a
            // FileNotFoundException rather than the plain Exception thrown below.
            if (!File.Exists(MDBFileName))
            {
                throw new FileNotFoundException("MDB File not found: " + MDBFileName);
            }

            //Create a Feature Definition Content Management and Feature Symbology Content Management for Open Roads
            ContentManagement Cnm_FeaDefs = new ContentManagement();
            ContentManagement Cnm_FeaSymb = new ContentManagement();
            // On success this holds exactly two entries: definitions first, then symbologies.
            List<ContentManagement> lstORContent = new List<ContentManagement>();

            List<FeatureDefinition> lstORFeatDef = new List<FeatureDefinition>();
            List<FeatureSymbology> lstORFeatSymb = new List<FeatureSymbology>();

            //declare the connection string to the SMD.MDB file
            string sConnectSMD = @"Provider=Microsoft.JET.OLEDB.4.0;data source=" + MDBFileName;

            //declare a dictionary to build the hierarchy of the folders for each item
            Dictionary<int, string> dicGroupHierarchy = new Dictionary<int, string>();
            //open a connection to the MDB to read the ID, NAME, PARENT_ID, IS_CATEGORY fields
            try
            {
                // The using disposes the connection when the loop ends; both the item query and
                // every per-item symbology query run on it.
                using (OleDbConnection conSMDMDB = new OleDbConnection(sConnectSMD))
                {
                    conSMDMDB.Open();
                    // ORDER BY ID lets a child find its folder path only if its parent category
                    // has a lower ID; otherwise the parent is not yet in the dictionary and the
                    // child's path comes out empty.
                    OleDbCommand cmdSMDItems = new OleDbCommand(@"SELECT * FROM SMD_ITEM ORDER BY ID", conSMDMDB);
                    OleDbDataAdapter adaItems = new OleDbDataAdapter(cmdSMDItems);
                    DataTable dtItems = new DataTable();
                    adaItems.Fill(dtItems);

                    foreach (DataRow row in dtItems.Rows)
                    {
                        // ID and NAME are cast directly, while DESCRIPTION and PARENT_ID may be
                        // DBNull and fall back to "" and 0.
                        int ID = (int)row["ID"];
                        string sName = ((string)row["NAME"]).Trim();
                        string sDescription = "";
                        object obj = row["DESCRIPTION"];
                        if (obj != DBNull.Value)
                        {
                            sDescription = ((string)obj).Trim();
                        }
                        int iParentID = 0;
                        obj = row["PARENT_ID"];
                        if (obj != DBNull.Value)
                        {
                            iParentID = (int)obj;
                        }
                        string sParentPath = "";
                        // A parent ID of 0, or one not recorded as a category, leaves the path
                        // empty.
                        if (iParentID > 0)
                            if (dicGroupHierarchy.ContainsKey(iParentID))
                                sParentPath = dicGroupHierarchy[iParentID];

                        bool bCategory = (bool)row["IS_CATEGORY"];
                        // Categories only extend the path map; for example, category "Roads" (ID
                        // 5) under category "Survey" (ID 2) stores 5 → "Survey\Roads".
                        // Dictionary.Add throws if the same ID arrives twice.
                        if (bCategory)
                        {
                            //the item is a category so add to the dictionary with the path nodes only
                            if (sParentPath != "")
                                dicGroupHierarchy.Add(ID, sParentPath + @"\" + sName);
                            else
                                dicGroupHierarchy.Add(ID, sName);
                        }
                        else
                        {
                            //not a category, so write out the Feature Definition xml
                            if (sParentPath.Trim() == "")
                                sParentPath = @"AAA_Orphan_Items";

                            // An item with no resolvable folder has already been placed under
                            // "AAA_Orphan_Items" at this point.
                            string sMyName = sName.Trim();

                            // With NAME "EP" and DESCRIPTION "Edge of pavement", the options give
                            // "EP", "Edge of pavement" or "EP Edge of pavement"; with the
                            // description option, an empty description yields an empty name.
                            sMyName = OptionForLoad == DataOption.MDBItemDesc ? sDescription.Trim() : OptionForLoad == DataOption.MDBItemNameDesc ? sMyName + " " + sDescription.Trim() : sMyName;

                            string sPriority = "";
                            int iPriority = (int)row["PRIORITY"];
                            if (iPriority > 0) sPriority = iPriority.ToString();
                            string sTransparency = "";
                            int iTransparency = (int)row["TRANSPARENCY"];
                            if (iTransparency > 0) sTransparency = iTransparency.ToString();
                            string sClass = "";
                            // The optional columns are probed with Columns.Contains so MDBs with
                            // different layouts still load; CELL_NAME takes precedence over
                            // POINT_CELL_NAME.
                            if (row.Table.Columns.Contains(@"CLASS"))
                            {
                                int iClass = (int)row["CLASS"];
                                if (iClass > 0) sClass = iClass.ToString();
                            }
                            string sCellName = "";
                            if (row.Table.Columns.Contains(@"CELL_NAME"))
                                sCellName = (string)row["CELL_NAME"];
                            else if (row.Table.Columns.Contains(@"POINT_CELL_NAME"))
                                sCellName = (string)row["POINT_CELL_NAME"];

                            string sPointSymbolCharacter = "";
                            if (row.Table.Columns.Contains(@"POINT_SYMBOL_CHARACTER"))
                                sPointSymbolCharacter = (string)row["POINT_SYMBOL_CHARACTER"];

                            //This info will be here with the Linear or Point symbology template names
                            //fill a datatable with all the items that are Linear Feature
                            OleDbCommand cmdSymbology;
                            // OLE DB binds "?" placeholders by position, so the parameter name
                            // given below has no effect on matching.
                            cmdSymbology = new OleDbCommand(@"SELECT * FROM SMD_LINEAR_LEVEL_SYMBOLOGY WHERE ITEM_ID = ?", conSMDMDB);
                            cmdSymbology.Parameters.AddWithValue("@ITEM_ID", ID);
                            OleDbDataAdapter adaSymbology = new OleDbDataAdapter(cmdSymbology);
                            DataTable dtSymbology = new DataTable();
                            adaSymbology.Fill(dtSymbology);

                            string sLinearTemplateName = "";
                            string sLinearSymbologyTemplateFull = "";

                            //this item is linear so grab the symbology ET Template name
                            if ((bool)row["LINEAR_FEATURE_DEFINED"])
                            {
                                //look thru the symbology table for the Linear ET Template
                                foreach (DataRow drSymb in dtSymbology.Rows)
                                {
                                    // A row whose description fails to convert is skipped, and the
                                    // search moves on to the next row.
                                    try
                                    {
                                        object objDData = drSymb["DATA_DESCRIPTION"];
                                        if (objDData != DBNull.Value)
                                        {
                                            // With the path "Survey\Roads", DATA_DESCRIPTION
                                            // "Linear Style" and name "EP", the first LINEAR row
                                            // gives the template "Survey\Roads\LINEAR_STYLE\EP"
                                            // and the symbology "Linear\Survey\Roads\EP".
                                            string sDData = ((string)objDData).ToUpper().Replace(@" ", @"_");
                                            if (sDData.StartsWith(@"LINEAR"))
                                            {
                                                //found it
                                                sLinearTemplateName = sParentPath + @"\" + sDData + @"\" + sMyName;
                                                sLinearSymbologyTemplateFull = @"Linear\" + sParentPath + @"\" + sMyName;
                                                break;
                                            }
                                        }
                                    }
                                    catch
                                    {
                                        //skip this ET Template
                                    }
                                }
                            }

                            string sPointTemplateName = "";
                            string sPointSymbologyTemplateFull = "";

                            //this item is point, so grab the symbology ET Template name
                            if ((bool)row["POINT_FEATURE_DEFINED"])
                            {
                                //look thru the symbology table for the Point ET Template
                                foreach (DataRow drSymb in dtSymbology.Rows)
                                {
                                    try
                                    {
                                        object objDData = drSymb["DATA_DESCRIPTION"];
                                        if (objDData != DBNull.Value)
                                        {
                                            // The first qualifying row wins; the template path has
                                            // the same shape as the linear one, with a "Point\"
                                            // prefix on the symbology path.
                                            string sDData = ((string)objDData).ToUpper().Replace(@" ", @"_");
                                            // A point row counts only when its matching cell name
                                            // or symbol character is filled in.
                                            if (((sDData.StartsWith(@"POINT_CELL") && sCellName != "")) || ((sDData.StartsWith(@"POINT_SYMBOL") && sPointSymbolCharacter != "")))
                                            {
                                                //found it
                                                sPointTemplateName = sParentPath + @"\" + sDData + @"\" + sMyName;
                                                sPointSymbologyTemplateFull = @"Point\" + sParentPath + @"\" + sMyName;
                                                break;
                                            }
                                        }
                                    }
                                    catch
                                    {
                                        //skip this ET Template
                                    }
                                }
                            }

                            // A definition is produced only when at least one template matched; an
                            // item with neither contributes nothing to either list.
                            if (sPointTemplateName != "" || sLinearTemplateName != "")
                            {
                                //create the feature definition object
                                FeatureDefinition featDef = new FeatureDefinition();
                                featDef.name = sMyName;
                                featDef.featurePath = sParentPath;
                                featDef.description = sDescription;
                                // nameSeed and AlphaCode always keep the raw NAME, whatever naming
                                // option was chosen.
                                featDef.nameSeed = sName.Trim();
                                featDef.itemType = null;
                                SurveyFeatureDefinition surveyFeatureDef = new SurveyFeatureDefinition();
                                surveyFeatureDef.PROP_TMAttributeType = MapTMAttributeType((int)row["DTM_CONTROL"]);
                                // MapTMAttributeType returns only values from 2 to 13, so this
                                // flag is always true for mapped codes.
                                surveyFeatureDef.PROP_TMAttributeTypeSpecified = (surveyFeatureDef.PROP_TMAttributeType > -1 && surveyFeatureDef.PROP_TMAttributeType < 15);
                                surveyFeatureDef.PROP_Zone = (int)row["ZONE_CONTROL"];
                                // XmlSerializer leaves out a property whose Specified flag is
                                // false, so a negative ZONE_CONTROL is not written.
                                surveyFeatureDef.PROP_ZoneSpecified = surveyFeatureDef.PROP_Zone > -1;
                                surveyFeatureDef.PROP_AlphaCode = sName.Trim();
                                surveyFeatureDef.PROP_NumericCode = null;

                                // Point references are added before linear ones, so an item with
                                // both geometries lists the point reference first.
                                List<TaggedFeatureRef> lstSymbRefs = new List<TaggedFeatureRef>();
                                if (!string.IsNullOrEmpty(sPointSymbologyTemplateFull))
                                {
                                    lstSymbRefs.Add(Helper.CreateTaggedFeatureSymbologyRef(sPointSymbologyTemplateFull, TagType.PointFeatureSymbology));
                                }
                                if (!string.IsNullOrEmpty(sLinearSymbologyTemplateFull))
                                {
                                    lstSymbRefs.Add(Helper.CreateTaggedFeatureSymbologyRef(sLinearSymbologyTemplateFull, TagType.LinearFeatureSymbology));
                                }
                                surveyFeatureDef.TaggedFeatureSymbologyRef = lstSymbRefs.ToArray();
                                featDef.ApplicationFeatureDefinitions = new ApplicationFeatureDefinitions();
                                featDef.ApplicationFeatureDefinitions.Item = surveyFeatureDef;

                                //add the new feature definiton
                                lstORFeatDef.Add(featDef);

                                //add the feature symbology
                                if (sPointTemplateName != "")
                                {
                                    // Each template kind gets its own FeatureSymbology, so an item
                                    // with both geometries adds two symbology entries with the
                                    // same name and path.
                                    PointFeatureSymbology ptFeatSymb = new PointFeatureSymbology();
                                    List<FeatureRef> lstpointETRef = new List<FeatureRef>();
                                    lstpointETRef.Add(Helper.CreateElementTemplateRef(sPointTemplateName, FeatureType.PointFeature, GeometryAspectType.InjectedGeometry, ETType.PointET));
                                    ptFeatSymb.ElementTemplateRef = lstpointETRef.ToArray();
                                    FeatureSymbology pfs = new FeatureSymbology();
                                    pfs.name = sMyName;
                                    pfs.featurePath = sParentPath;
                                    pfs.Item = ptFeatSymb;
                                    lstORFeatSymb.Add(pfs);
                                }
                                //add the line symbology
                                if (sLinearTemplateName != "")
                                {
                                    LinearFeatureSymbology lfSymbEL = new LinearFeatureSymbology();
                                    List<FeatureRef> lstLinearETRef = new List<FeatureRef>();
                                    lstLinearETRef.Add(Helper.CreateElementTemplateRef(sLinearTemplateName, FeatureType.LinearFeature, GeometryAspectType.InjectedGeometry, ETType.LinearET));
                                    lfSymbEL.ElementTemplateRef = lstLinearETRef.ToArray();
                                    FeatureSymbology fsEL = new FeatureSymbology();
                                    fsEL.name = sMyName;
                                    fsEL.featurePath = sParentPath;
                                    fsEL.Item = lfSymbEL;
                                    lstORFeatSymb.Add(fsEL);
                                }
                            }
                            else //item defined that's not "None" has no symbology
                            {
                                // Only items whose geometry flag is set are reported here; the
                                // item itself is not added to either output list.
                                if (((bool)row["LINEAR_FEATURE_DEFINED"] || (bool)row["POINT_FEATURE_DEFINED"]))
                                {
                                    Program.MainForm.txtStatus.Text += "\r\n" + sName + " has no symbology defined and has been loaded without a default element template name";
                                }
                            }
                        }
                    }
                }
                //add the FD query 
                FeatureDefinitions fdItems = new FeatureDefinitions();
                // Definitions are sorted by folder path and then by name, while symbologies keep
                // the order in which items were read.
                fdItems.FeatureDefinition = lstORFeatDef.OrderBy(def => def.featurePath).ThenBy(def => def.name).ToArray();
                Cnm_FeaDefs.Item = fdItems;
                lstORContent.Add(Cnm_FeaDefs);

                //added the FS contianer
                FeatureSymbologies symbItems = new FeatureSymbologies();
                symbItems.FeatureSymbology = lstORFeatSymb.ToArray();
                Cnm_FeaSymb.Item = symbItems;
                lstORContent.Add(Cnm_FeaSymb);
            }
            catch (Exception ex)
            {
                // Callers receive a plain Exception carrying only the original message, which
                // Form1 then displays.
                throw new Exception(ex.Message);
            }
            return lstORContent;
        }

        /// <summary>
        /// Maps DTM_CONTROL codes 0 to 8 onto attribute-type numbers, named in the comments beside
        /// each return; for example, 5 becomes 13. Any other code, including a negative one, gets
        /// 2, the same as 0.
        /// </summary>
        private static int MapTMAttributeType(int OldDTMControl)
        {
            switch (OldDTMControl)
            {
                case 0:
                    {
                        return 2; //"Exclude";
                    }
                case 1:
                    {
                        return 3; //"Hard_Break";
                    }
                case 2:
                    {
                        return 4; //"Soft_Break";
                    }
                case 3:
                    {
                        return 6; //"Include";
                    }
                case 4:
                    {
                        return 8; //"Subordinate";
                    }
                case 5:
                    {
                        return 13; //"Pond";
                    }
                case 6:
                    {
                        return 9; //"Confined_Pond";
                    }
                case 7:
                    {
                        return 11; //"Sump";
                    }
                case 8:
                    {
                        return 7; //"Address_Only";
                    }
                default:
                    {
                        return 2; //"Exclude";
                    }
            }
        }
    }
}
