/*
 * Runs MDBData.ExtractORContent on sample databases in a data folder beside the test assembly and
 * checks the definitions, symbologies and status text produced for each naming option. Extract
 * keeps the two result arrays in static fields and swaps in a fresh Program.MainForm, whose status
 * it returns; tests share that static state, so the assembly attribute runs them one at a time.
 */
using System;
using System.IO;
using System.Linq;
using Bentley.OpenRoads.ContentManagementShuttle;
using SMDFeatures_To_ORDFeatures;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

public class MDBDataTests
{
    private static readonly string Data = Path.Combine(Path.GetDirectoryName(typeof(MDBDataTests).Assembly.Location), "data");

    private static FeatureDefinition[] definitions;
    private static FeatureSymbology[] symbologies;

    /// <summary>Extracts a file as the form does, with the main window taking the status.</summary>
    private static string Extract(string fileName, DataOption option)
    {
        // A new form per run starts the status text empty, so one test's messages cannot leak into
        // another's.
        Program.MainForm = new Form1();
        var content = MDBData.ExtractORContent(Path.Combine(Data, fileName), option);
        // The casts expect definitions first and symbologies second; any other order throws
        // InvalidCastException.
        definitions = ((FeatureDefinitions)content[0].Item).FeatureDefinition;
        symbologies = ((FeatureSymbologies)content[1].Item).FeatureSymbology;
        return Program.MainForm.txtStatus.Text;
    }

    [Fact]
    public void ItemNames_GiveDefinitionsByPathAndSymbologiesByID()
    {
        string status = Extract("sample.mdb", DataOption.MDBItemName);

        // Definitions come out sorted by path and then name; symbologies follow another order and
        // hold FENCE twice, once as point and once as linear.
        Assert.Equal(new[] { @"AAA_Orphan_Items CL", @"AAA_Orphan_Items TREE", @"Survey\Roads EP", @"Survey\Roads FENCE", @"Survey\Utilities MH" },
            definitions.Select(d => d.featurePath + " " + d.name));
        Assert.Equal(new[] { "EP", "MH", "TREE", "FENCE", "FENCE", "CL" }, symbologies.Select(s => s.name));
        Assert.IsType<PointFeatureSymbology>(symbologies[3].Item);
        Assert.IsType<LinearFeatureSymbology>(symbologies[4].Item);
        FeatureRef linearTemplate = ((LinearFeatureSymbology)symbologies[0].Item).ElementTemplateRef[0];
        Assert.Equal(@"Survey\Roads\LINEAR_ELEMENT", linearTemplate.featurePath);
        Assert.Equal(FeatureType.LinearFeature, linearTemplate.featureType);
        Assert.Equal(ETType.LinearET, linearTemplate.elementTemplateType);
        var fence = (SurveyFeatureDefinition)definitions[3].ApplicationFeatureDefinitions.Item;
        // FENCE's definition tags both of its symbologies, point before linear, matching the
        // entries at indices 3 and 4.
        Assert.Equal(new[] { TagType.PointFeatureSymbology, TagType.LinearFeatureSymbology }, fence.TaggedFeatureSymbologyRef.Select(r => r.tag).ToArray());
        // Each item without symbology adds one status line that starts with CRLF, so the text
        // begins with a line break.
        Assert.Equal("\r\nNOSYM has no symbology defined and has been loaded without a default element template name" +
            "\r\nPT has no symbology defined and has been loaded without a default element template name", status);
    }

    [Fact]
    public void DtmAndZoneControls_MapToSurveyAttributes()
    {
        Extract("sample.mdb", DataOption.MDBItemName);
        var survey = definitions.ToDictionary(d => d.name, d => (SurveyFeatureDefinition)d.ApplicationFeatureDefinitions.Item);

        // Expected values follow the order of the names array, not of the definitions;
        // ToDictionary throws on a duplicate name.
        Assert.Equal(new[] { 2, 2, 3, 4, 6 }, new[] { "TREE", "CL", "EP", "FENCE", "MH" }.Select(n => survey[n].PROP_TMAttributeType));
        Assert.True(survey["MH"].PROP_ZoneSpecified);
        Assert.Equal(1, survey["MH"].PROP_Zone);
        // With ZoneSpecified false, XmlSerializer leaves PROP_Zone out of the written XML.
        Assert.False(survey["CL"].PROP_ZoneSpecified);
    }

    [Theory]
    [InlineData(DataOption.MDBItemDesc, "Edge of pavement", "")]
    [InlineData(DataOption.MDBItemNameDesc, "EP Edge of pavement", "TREE ")]
    public void DescriptionOptions_NameTheFeatures(DataOption option, string edgeName, string treeName)
    {
        Extract("sample.mdb", option);

        // nameSeed keeps the item name under both options; MDBItemNameDesc joins name and
        // description with a space, so TREE, whose name is empty under MDBItemDesc, becomes "TREE
        // ".
        Assert.Contains(definitions, d => d.name == edgeName && d.nameSeed == "EP");
        Assert.Contains(definitions, d => d.name == treeName && d.nameSeed == "TREE");
    }

    [Fact]
    public void OlderLayout_ReadsCellNameWithoutClass()
    {
        string status = Extract("cellname.mdb", DataOption.MDBItemName);

        Assert.Equal(new[] { "CB", "DITCH" }, definitions.Select(d => d.name));
        Assert.Equal(@"Drainage\POINT_CELL", ((PointFeatureSymbology)symbologies[0].Item).ElementTemplateRef[0].featurePath);
        Assert.Equal("", status);
    }

    [Fact]
    public void MissingFile_ThrowsFileNotFound()
    {
        Assert.Throws<FileNotFoundException>(() => MDBData.ExtractORContent(Path.Combine(Data, "missing.mdb"), DataOption.MDBItemName));
    }

    [Fact]
    public void FileThatIsNoMdb_Throws()
    {
        string notMdb = Path.Combine(Path.GetTempPath(), "not-an-mdb.mdb");
        File.WriteAllText(notMdb, "plain text");

        // Assert.Throws matches the exact type, so this passes only if a plain Exception, not a
        // subclass, reaches the caller with the file name in its message.
        Exception error = Assert.Throws<Exception>(() => MDBData.ExtractORContent(notMdb, DataOption.MDBItemName));
        Assert.Contains("not-an-mdb.mdb", error.Message);
    }
}
