// Stand-in for the CAD program's content-management XML classes
// (Bentley.OpenRoads.ContentManagementShuttle), with only the members that the SMD converter
// calls. XmlSerializer writes a loaded tree: lower-case and PROP_ members as attributes, an
// attribute with a ...Specified flag only while the flag is set, each Item as the element of its type.
using System.Xml.Serialization;

namespace Bentley.OpenRoads.ContentManagementShuttle
{
    public enum TagType { PointFeatureSymbology, LinearFeatureSymbology }

    public enum FeatureType { PointFeature, LinearFeature }

    public enum GeometryAspectType { InjectedGeometry }

    public enum ETType { PointET, LinearET }

    public class ContentManagement
    {
        [XmlElement("FeatureDefinitions", typeof(FeatureDefinitions))]
        [XmlElement("FeatureSymbologies", typeof(FeatureSymbologies))]
        public object Item;
    }

    public class FeatureDefinitions
    {
        [XmlElement("FeatureDefinition")]
        public FeatureDefinition[] FeatureDefinition;
    }

    public class FeatureDefinition
    {
        [XmlAttribute] public string name;
        [XmlAttribute] public string featurePath;
        [XmlAttribute] public string description;
        [XmlAttribute] public string nameSeed;
        [XmlAttribute] public string itemType;
        public ApplicationFeatureDefinitions ApplicationFeatureDefinitions;
    }

    public class ApplicationFeatureDefinitions
    {
        [XmlElement("SurveyFeatureDefinition", typeof(SurveyFeatureDefinition))]
        public object Item;
    }

    public class SurveyFeatureDefinition
    {
        [XmlAttribute] public int PROP_TMAttributeType;
        [XmlIgnore] public bool PROP_TMAttributeTypeSpecified;
        [XmlAttribute] public int PROP_Zone;
        [XmlIgnore] public bool PROP_ZoneSpecified;
        [XmlAttribute] public string PROP_AlphaCode;
        [XmlAttribute] public string PROP_NumericCode;
        [XmlElement("TaggedFeatureSymbologyRef")]
        public TaggedFeatureRef[] TaggedFeatureSymbologyRef;
    }

    /// <summary>A reference to a feature by its path and name, tagged with what it is.</summary>
    public class TaggedFeatureRef
    {
        [XmlAttribute] public TagType tag;
        [XmlAttribute] public string featurePath;
        [XmlAttribute] public string featureName;
    }

    /// <summary>A reference to an element template by its path and name.</summary>
    public class FeatureRef
    {
        [XmlAttribute] public FeatureType featureType;
        [XmlAttribute] public GeometryAspectType geometryAspect;
        [XmlAttribute] public ETType elementTemplateType;
        [XmlAttribute] public string featurePath;
        [XmlAttribute] public string featureName;
    }

    public class FeatureSymbologies
    {
        [XmlElement("FeatureSymbology")]
        public FeatureSymbology[] FeatureSymbology;
    }

    public class FeatureSymbology
    {
        [XmlAttribute] public string name;
        [XmlAttribute] public string featurePath;
        [XmlElement("PointFeatureSymbology", typeof(PointFeatureSymbology))]
        [XmlElement("LinearFeatureSymbology", typeof(LinearFeatureSymbology))]
        public object Item;
    }

    public class PointFeatureSymbology
    {
        [XmlElement("ElementTemplateRef")]
        public FeatureRef[] ElementTemplateRef;
    }

    public class LinearFeatureSymbology
    {
        [XmlElement("ElementTemplateRef")]
        public FeatureRef[] ElementTemplateRef;
    }

    public static class Helper
    {
        /// <summary>The version of the XML layout that these classes write.</summary>
        public const string SchemaVersion = "1.0";

        /// <summary>A tagged reference to the symbology at a full path such as Point\Survey\Roads\EP.</summary>
        public static TaggedFeatureRef CreateTaggedFeatureSymbologyRef(string fullPath, TagType tag)
        {
            string[] parts = SplitPath(fullPath);
            return new TaggedFeatureRef { tag = tag, featurePath = parts[0], featureName = parts[1] };
        }

        /// <summary>A reference to the element template at a full path such as Roads\LINEAR_ELEMENT\EP.</summary>
        public static FeatureRef CreateElementTemplateRef(string fullPath, FeatureType featureType, GeometryAspectType geometryAspect, ETType etType)
        {
            string[] parts = SplitPath(fullPath);
            return new FeatureRef { featureType = featureType, geometryAspect = geometryAspect, elementTemplateType = etType, featurePath = parts[0], featureName = parts[1] };
        }

        /// <summary>Splits a path at its last backslash into the folder and the name.</summary>
        private static string[] SplitPath(string fullPath)
        {
            int last = fullPath.LastIndexOf('\\');
            return new[] { last < 0 ? "" : fullPath.Substring(0, last), fullPath.Substring(last + 1) };
        }
    }
}
