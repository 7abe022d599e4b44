/*
 * Lets the user pick a GEOPAK SMD MDB file, converts it into OpenRoads feature definitions and
 * symbologies, and writes each result to its own XML file. The browse handler reads the naming
 * option from the radio buttons and calls MDBData.ExtractORContent, which returns the definitions
 * container and then the symbologies container. That list is kept in _ActiveORContent until the
 * export handler serializes it. The export button is enabled only while txtMDBFile holds text, and
 * that text is set only after a successful read. txtStatus is public, so MDBData can append
 * warnings to it through Program.MainForm while a load is running.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Serialization;
using Bentley.OpenRoads.ContentManagementShuttle;

namespace SMDFeatures_To_ORDFeatures
{
    public class Form1 : Form
    {
        #region Declarations
        private TextBox txtMDBFile;
        private Button btnBrowseForMDBFile;
        private OpenFileDialog openFileDialog1;
        private Label label1;
        private IContainer components = null;
        private ToolTip toolTip1;
        private SaveFileDialog saveFileDialog1;
        private Button btnExportToXML;
        public TextBox txtStatus;
        private GroupBox grpOptionsMDB;
        private RadioButton rdoItemNameDescription;
        private RadioButton rdoItemDescription;
        private RadioButton rdoItemName;
        private Label lblSchemaVersion;
        /// <summary>
        /// Content from the last load, shared between the browse and export handlers; an empty list
        /// means nothing is loaded and blocks export.
        /// </summary>
        private List<ContentManagement> _ActiveORContent = new List<ContentManagement>();
        #endregion

        #region Form Methods
        public Form1()
        {
            InitializeComponent();
        }

        private void Form1_Shown(object sender, EventArgs e)
        {
            Version ver = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version;
            string VersionString = "v" + ver.Major.ToString("00") + "." + ver.Minor.ToString("00") + "." + ver.Build.ToString("00");
            this.Text = "SMD Features to ORD Features XML - " + VersionString;
            lblSchemaVersion.Text = "Schema: " + Helper.SchemaVersion;
        }

        private void btnBrowseForMDBFile_Click(object sender, EventArgs e)
        {
            OpenFileDialog ofdMDB = new OpenFileDialog();

            //set the title
            ofdMDB.Multiselect = false;
            ofdMDB.Title = "Identify SMD MDB File";
            ofdMDB.Filter = "MDB Files (*.mdb)|*.mdb|All Files (*.*)|*.*";

            //see if the text box has a file name already specified and if the direcory even exists
            if ((txtMDBFile.Text != "") && (Directory.Exists(Path.GetDirectoryName(txtMDBFile.Text))))
            {
                // The text is checked for emptiness first, and the && stops Path.GetDirectoryName
                // from running on an empty path; the dialog is pre-filled only when the old file's
                // folder still exists.
                ofdMDB.FileName = txtMDBFile.Text;
            }

            DialogResult SelectResult = ofdMDB.ShowDialog();

            //handle the output
            if (SelectResult == DialogResult.OK)
            {
                // Status is cleared before the load so that MDBData's warnings and the read counts
                // below start on an empty log.
                txtStatus.Clear();
                //try to extact the data from the MDB
                try
                {
                    //Extract the Data from the MDB File
                    DataOption OptionToUse = DataOption.MDBItemName;

                    // Item Name is the default; when neither of the other two radio buttons is
                    // checked, MDBItemName stays in force.
                    if (rdoItemDescription.Checked)
                        OptionToUse = DataOption.MDBItemDesc;
                    else if (rdoItemNameDescription.Checked)
                        OptionToUse = DataOption.MDBItemNameDesc;

                    // If this call throws, the assignment never happens and the list keeps its
                    // previous contents.
                    _ActiveORContent = MDBData.ExtractORContent(ofdMDB.FileName, OptionToUse);
                    foreach (ContentManagement CnmItem in _ActiveORContent)
                    {
                        if (CnmItem != null)
                        {
                            // Only two container kinds come back, so anything that is not
                            // FeatureDefinitions is cast as FeatureSymbologies.
                            if (CnmItem.Item.GetType() == typeof(FeatureDefinitions))
                                Program.MainForm.txtStatus.Text += ((FeatureDefinitions)CnmItem.Item).FeatureDefinition.Length.ToString() + " Feature Definitions read from the MDB File\r\n";
                            else
                                Program.MainForm.txtStatus.Text += ((FeatureSymbologies)CnmItem.Item).FeatureSymbology.Length.ToString() + " Feature Symbologies read from the MDB File\r\n";
                            // Setting the path here fires txtMDBFile_TextChanged, which enables
                            // the export button only once content has actually been read.
                            txtMDBFile.Text = ofdMDB.FileName;
                            toolTip1.SetToolTip(txtMDBFile, ofdMDB.FileName);
                        }
                        else
                        {
                            // A null entry discards the whole load, so a later export sees an
                            // empty list and refuses.
                            MessageBox.Show("Unknown error reading the MDB File", this.Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
                            txtStatus.Clear();
                            _ActiveORContent.Clear();
                            return;
                        }
                    }
                }
                catch (Exception eMDB)
                {
                    // Catches every extraction failure, including the FileNotFoundException from
                    // MDBData, and shows its message.
                    MessageBox.Show("Error reading the Feature XML File: " + eMDB.Message, this.Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
                    txtStatus.Clear();
                }
            }
        }

        /// <summary>
        /// The box is read-only, and moving focus off it means the path can change only through the
        /// browse dialog.
        /// </summary>
        private void txtMDBFile_Enter(object sender, EventArgs e)
        {
            //set focus to the browse button
            this.btnBrowseForMDBFile.Focus();
        }

        /// <summary>
        /// A path made only of whitespace counts as empty; export still checks _ActiveORContent
        /// itself.
        /// </summary>
        private void txtMDBFile_TextChanged(object sender, System.EventArgs e)
        {
            if (string.IsNullOrEmpty(txtMDBFile.Text.Trim()))
            {
                btnExportToXML.Enabled = false;
            }
            else
            {
                btnExportToXML.Enabled = true;
            }
        }
        /// <summary>
        /// The status log is read-only, so focus jumps to the export button.
        /// </summary>
        private void txtStatus_Enter(object sender, EventArgs e)
        {
            btnExportToXML.Focus();
        }
        private void btnExportToXML_Click(object sender, EventArgs e)
        {
            // Guards against an export when no successful load has happened.
            if (_ActiveORContent.Count == 0)
            {
                MessageBox.Show("No Features or Symbologies loaded to export", this.Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            else
            {
                // Each container gets its own save dialog, so after a normal load the user is
                // asked twice, first for definitions and then for symbologies; cancelling one
                // skips only that file.
                foreach (ContentManagement CnmItem in _ActiveORContent)
                {
                    if (CnmItem.Item.GetType() == typeof(FeatureDefinitions))
                    {
                        saveFileDialog1.OverwritePrompt = true;
                        saveFileDialog1.Title = "Export Features to ORD Feature XML...";
                        saveFileDialog1.Filter = "XML Files (*.xml)|*.xml|All Files (*.*)|*.*";
                        // The suggested name is built from the MDB name, so "roads.mdb" suggests
                        // "roads_Features.xml" in the MDB's folder.
                        saveFileDialog1.FileName = Path.GetFileNameWithoutExtension(txtMDBFile.Text) + "_Features.xml";
                        saveFileDialog1.InitialDirectory = Path.GetDirectoryName(txtMDBFile.Text);
                        DialogResult SaveResult = saveFileDialog1.ShowDialog();

                        if (SaveResult == DialogResult.OK)
                        {
                            try
                            {
                                // The whole ContentManagement wrapper is serialized;
                                // FileMode.Create truncates an existing file, which the
                                // OverwritePrompt has already confirmed.
                                XmlSerializer serializer = new XmlSerializer(typeof(ContentManagement));
                                using (System.IO.Stream stream = new System.IO.FileStream(saveFileDialog1.FileName, System.IO.FileMode.Create))
                                using (XmlWriter writer = new XmlTextWriter(stream, Encoding.UTF8))
                                {
                                    serializer.Serialize(writer, CnmItem);
                                }
                                // The count is reported only after the write completes without an
                                // exception.
                                int iFeatureCount = ((FeatureDefinitions)CnmItem.Item).FeatureDefinition.Length;
                                txtStatus.Text += iFeatureCount.ToString() + " Feature Definitions written to the Feature XML File\r\n";
                            }
                            catch (Exception ex)
                            {
                                // A failed write is reported and the loop goes on to the next
                                // container.
                                MessageBox.Show("Error writing to ORD Feature XML File: " + ex.Message, this.Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
                            }
                        }
                    }
                    else
                    {
                        saveFileDialog1.OverwritePrompt = true;
                        saveFileDialog1.Title = "Export Symbologies to ORD Feature XML...";
                        saveFileDialog1.Filter = "XML Files (*.xml)|*.xml|All Files (*.*)|*.*";
                        // Same steps as the definitions branch, with a "_Symbologies.xml"
                        // suggestion so the two exports do not collide by default.
                        saveFileDialog1.FileName = Path.GetFileNameWithoutExtension(txtMDBFile.Text) + "_Symbologies.xml";
                        saveFileDialog1.InitialDirectory = Path.GetDirectoryName(txtMDBFile.Text);
                        DialogResult SaveResult = saveFileDialog1.ShowDialog();
                        if (SaveResult == DialogResult.OK)
                        {
                            try
                            {
                                XmlSerializer serializer = new XmlSerializer(typeof(ContentManagement));
                                using (System.IO.Stream stream = new System.IO.FileStream(saveFileDialog1.FileName, System.IO.FileMode.Create))
                                using (XmlWriter writer = new XmlTextWriter(stream, Encoding.UTF8))
                                {
                                    serializer.Serialize(writer, CnmItem);
                                }
                                int iSymbologyCount = ((FeatureSymbologies)CnmItem.Item).FeatureSymbology.Length;
                                txtStatus.Text += iSymbologyCount.ToString() + " Feature Symbologies written to the Feature XML File\r\n";
                            }
                            catch (Exception ex)
                            {
                                MessageBox.Show("Error writing to ORD Feature XML File: " + ex.Message, this.Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region Designer Code
        /// <summary>
        /// components holds toolTip1, so disposing it releases the tooltip.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }


        /// <summary>
        /// Designer layout that also wires the Shown, Click, Enter and TextChanged handlers;
        /// rdoItemName starts checked, which matches the MDBItemName default in the browse handler.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.txtMDBFile = new System.Windows.Forms.TextBox();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.label1 = new System.Windows.Forms.Label();
            this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.btnBrowseForMDBFile = new System.Windows.Forms.Button();
            this.txtStatus = new System.Windows.Forms.TextBox();
            this.saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
            this.btnExportToXML = new System.Windows.Forms.Button();
            this.grpOptionsMDB = new System.Windows.Forms.GroupBox();
            this.rdoItemNameDescription = new System.Windows.Forms.RadioButton();
            this.rdoItemDescription = new System.Windows.Forms.RadioButton();
            this.rdoItemName = new System.Windows.Forms.RadioButton();
            this.lblSchemaVersion = new System.Windows.Forms.Label();
            this.grpOptionsMDB.SuspendLayout();
            this.SuspendLayout();
            // 
            // txtMDBFile
            // 
            this.txtMDBFile.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtMDBFile.Cursor = System.Windows.Forms.Cursors.Default;
            this.txtMDBFile.Location = new System.Drawing.Point(185, 30);
            this.txtMDBFile.Name = "txtMDBFile";
            this.txtMDBFile.ReadOnly = true;
            this.txtMDBFile.Size = new System.Drawing.Size(396, 20);
            this.txtMDBFile.TabIndex = 0;
            this.txtMDBFile.TextChanged += new System.EventHandler(this.txtMDBFile_TextChanged);
            this.txtMDBFile.Enter += new System.EventHandler(this.txtMDBFile_Enter);
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.FileName = "openFileDialog1";
            // 
            // label1
            // 
            this.label1.Location = new System.Drawing.Point(182, 8);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(210, 19);
            this.label1.TabIndex = 2;
            this.label1.Text = "GEOPAK SMD Exported to MDB:";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnBrowseForMDBFile
            // 
            this.btnBrowseForMDBFile.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnBrowseForMDBFile.Image = global::SMDFeatures_To_ORDFeatures.Properties.Resources.BrowseForFile16;
            this.btnBrowseForMDBFile.Location = new System.Drawing.Point(587, 27);
            this.btnBrowseForMDBFile.Name = "btnBrowseForMDBFile";
            this.btnBrowseForMDBFile.Size = new System.Drawing.Size(24, 24);
            this.btnBrowseForMDBFile.TabIndex = 1;
            this.toolTip1.SetToolTip(this.btnBrowseForMDBFile, "Browse for Feature XML File");
            this.btnBrowseForMDBFile.UseVisualStyleBackColor = true;
            this.btnBrowseForMDBFile.Click += new System.EventHandler(this.btnBrowseForMDBFile_Click);
            // 
            // txtStatus
            // 
            this.txtStatus.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtStatus.Cursor = System.Windows.Forms.Cursors.Default;
            this.txtStatus.Location = new System.Drawing.Point(11, 112);
            this.txtStatus.Multiline = true;
            this.txtStatus.Name = "txtStatus";
            this.txtStatus.ReadOnly = true;
            this.txtStatus.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.txtStatus.Size = new System.Drawing.Size(600, 120);
            this.txtStatus.TabIndex = 4;
            this.txtStatus.Enter += new System.EventHandler(this.txtStatus_Enter);
            // 
            // btnExportToXML
            // 
            this.btnExportToXML.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnExportToXML.Location = new System.Drawing.Point(433, 79);
            this.btnExportToXML.Name = "btnExportToXML";
            this.btnExportToXML.Size = new System.Drawing.Size(178, 27);
            this.btnExportToXML.TabIndex = 2;
            this.btnExportToXML.Text = "Export to XML";
            this.btnExportToXML.UseVisualStyleBackColor = true;
            this.btnExportToXML.Click += new System.EventHandler(this.btnExportToXML_Click);
            // 
            // grpOptionsMDB
            // 
            this.grpOptionsMDB.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.grpOptionsMDB.Controls.Add(this.rdoItemNameDescription);
            this.grpOptionsMDB.Controls.Add(this.rdoItemDescription);
            this.grpOptionsMDB.Controls.Add(this.rdoItemName);
            this.grpOptionsMDB.Location = new System.Drawing.Point(11, 12);
            this.grpOptionsMDB.Name = "grpOptionsMDB";
            this.grpOptionsMDB.Size = new System.Drawing.Size(168, 94);
            this.grpOptionsMDB.TabIndex = 0;
            this.grpOptionsMDB.TabStop = false;
            this.grpOptionsMDB.Text = "Load Feature Name From:";
            // 
            // rdoItemNameDescription
            // 
            this.rdoItemNameDescription.AutoSize = true;
            this.rdoItemNameDescription.Location = new System.Drawing.Point(15, 63);
            this.rdoItemNameDescription.Name = "rdoItemNameDescription";
            this.rdoItemNameDescription.Size = new System.Drawing.Size(141, 17);
            this.rdoItemNameDescription.TabIndex = 2;
            this.rdoItemNameDescription.TabStop = true;
            this.rdoItemNameDescription.Text = "Item Name + Description";
            this.rdoItemNameDescription.UseVisualStyleBackColor = true;
            // 
            // rdoItemDescription
            // 
            this.rdoItemDescription.AutoSize = true;
            this.rdoItemDescription.Location = new System.Drawing.Point(15, 41);
            this.rdoItemDescription.Name = "rdoItemDescription";
            this.rdoItemDescription.Size = new System.Drawing.Size(101, 17);
            this.rdoItemDescription.TabIndex = 1;
            this.rdoItemDescription.TabStop = true;
            this.rdoItemDescription.Text = "Item Description";
            this.rdoItemDescription.UseVisualStyleBackColor = true;
            // 
            // rdoItemName
            // 
            this.rdoItemName.AutoSize = true;
            this.rdoItemName.Checked = true;
            this.rdoItemName.Location = new System.Drawing.Point(15, 19);
            this.rdoItemName.Name = "rdoItemName";
            this.rdoItemName.Size = new System.Drawing.Size(76, 17);
            this.rdoItemName.TabIndex = 0;
            this.rdoItemName.TabStop = true;
            this.rdoItemName.Text = "Item Name";
            this.rdoItemName.UseVisualStyleBackColor = true;
            // 
            // lblSchemaVersion
            // 
            this.lblSchemaVersion.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblSchemaVersion.Location = new System.Drawing.Point(375, 1);
            this.lblSchemaVersion.Name = "lblSchemaVersion";
            this.lblSchemaVersion.Size = new System.Drawing.Size(236, 26);
            this.lblSchemaVersion.TabIndex = 7;
            this.lblSchemaVersion.Text = "Schema Version";
            this.lblSchemaVersion.TextAlign = System.Drawing.ContentAlignment.TopRight;
            // 
            // Form1
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(623, 244);
            this.Controls.Add(this.lblSchemaVersion);
            this.Controls.Add(this.grpOptionsMDB);
            this.Controls.Add(this.txtStatus);
            this.Controls.Add(this.btnExportToXML);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.btnBrowseForMDBFile);
            this.Controls.Add(this.txtMDBFile);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(639, 283);
            this.Name = "Form1";
            this.Text = "SMDFeatures_To_ORDFeatures";
            this.Shown += new System.EventHandler(this.Form1_Shown);
            this.grpOptionsMDB.ResumeLayout(false);
            this.grpOptionsMDB.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        #endregion
    }
}
