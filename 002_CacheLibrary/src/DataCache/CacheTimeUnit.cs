namespace DataCache
{
    /// <summary>
    /// The unit in which StoreInCache counts the age of a stored result.
    /// </summary>
    public enum CacheTimeUnit
    {
        Minutes
    }
}
