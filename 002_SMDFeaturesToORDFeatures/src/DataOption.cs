namespace SMDFeatures_To_ORDFeatures
{
    /// <summary>
    /// Where a feature's name comes from: the item's name, its description, or both.
    /// </summary>
    public enum DataOption
    {
        MDBItemName,
        MDBItemDesc,
        MDBItemNameDesc
    }
}
