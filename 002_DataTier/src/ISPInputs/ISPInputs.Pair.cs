namespace ISPInputs
{
    /// <summary>
    /// Two values kept together, such as an iteration and its number of records.
    /// </summary>
    public class Pair<T1, T2>
    {
        public Pair(T1 first, T2 second)
        {
            First = first;
            Second = second;
        }

        public T1 First { get; set; }
        public T2 Second { get; set; }
    }
}
