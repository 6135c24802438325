namespace DataTier
{
    using MapSuite;
    using System.Drawing;

    public interface ISpatialObject
    {
        //for storing strategies. i.e Vaccination and movement control
        BaseMapShape GetSABaseMapShape();

        void ActivateHighestPrioritySymbol(int currentTimePeriod);

        int Key{get;set;}
        string[] GetStates();
        /// <summary>
        /// The priority decides which state's symbol ActivateHighestPrioritySymbol shows for a time
        /// period.
        /// </summary>
        void AddState(string stateName, int priority, Color colour, int timePeriod);
        void AddState(string stateName, int priority, Color colour);
        void RemoveState(string stateName);

        Point GetCentroid();
    }
}
