using System;
using System.Text.RegularExpressions;
using System.Drawing;
using System.Collections.Generic;
using System.Collections;
using C5;

namespace DataTier
{
    /// <summary>
    /// Represents a file that contains a particular state such as
    /// impregnated, initiated, infected, recovered, pasture. Can
    /// load and unload an entire particular state file. Can also
    /// load and unload all the states that are currently used in
    /// the state files.
    /// </summary>
    public class SpecificStateFile : FileBase
    {
        // mMaximumTimePeriods keeps track of the maximum 
        // time step value for each iteration
        private static List<int> mMaximumTimePeriods = new List<int>();
        // Regular expression used to extract each value in a file record
        private static Regex mregSpace = new Regex(" ");
        private Color mColour;
        private int mPriority;
        private string mStateName = null;
        private string mFileName = null;
        private FarmFile mfarmFile = null;

        // If this flag is true, the name of source section i.e. a source state such
        // as Herdout will be stored for each record. The time step of the destination
        // state wil be stored in mItCollection. The time step of the source is not stored
        // as currently it can be inferred from the destination state (destination step-source step = 35).
        private bool mStoreSourceSectionName = false;
        private IterationCollection mItCollection = new IterationCollection(); 
         
        // Keep track of which iteration will be loaded. Defaults to the first iteration (1)
        private int mIteration = 1;
        // If this flag is set to true, the entire file will be loaded.
        private bool loadAllIterations = false;
        // hashset to store all state symbols
        private static C5.HashSet<ISpatialObject> mStateSymbols = new C5.HashSet<ISpatialObject>(new ISPInputs.SpecificStateComparer());
        // All the points associated with this state file
        private List<ISpatialObject> mSymbols = new List<ISpatialObject>();
        
        /// <summary>
        /// A flag that is set to true when this state file is already loaded
        /// </summary>
        private bool mEnabled = false;

        /// <summary>
        /// Constructor to create a state file.
        /// </summary>
        /// <param name="fileName">The name of the file</param>
        /// <param name="stateName">The name of the state which corresponds to the file, i.e. impregnated</param>
        /// <param name="priority">The priority order for choosing colours when more than one state is associated with a farm</param>
        /// <param name="farmfile">The reference to all the farms associated with a farm file</param>
        /// <param name="colour">The colour used to display the state</param>
        public SpecificStateFile(string fileName, string stateName, int priority, FarmFile farmfile,
            Color colour)
            : base(fileName)
        {
            if (farmfile == null)
                throw new Exception("The FarmFile reference must point to an instance of a valid farmfile");

            if (stateName == string.Empty)
                throw new Exception("The State name must be a valid string");

            // Priorities start at 1.
            if (priority < 1)
                throw new Exception("The priority must be greater than or equal to one");

            this.mPriority = priority;
            this.mfarmFile = farmfile;
            this.mStateName = stateName;
            this.mColour = colour;
            this.mFileName = fileName;
        }

        public static C5.HashSet<ISpatialObject> StateSymbols
        {
            get
            {
                return SpecificStateFile.mStateSymbols;
            }
        }

        /// <summary>
        /// Gets or sets the name of the state.
        ///  i.e. impregnated, initiated, infected, recovered, pasture
        /// </summary>
        public string StateName
        {
            get
            {
                return this.mStateName;
            }
            set
            {
                this.mStateName = value;
            }
        }

        /// <summary>
        /// Gets the name of the state file.
        /// </summary>
        public string FileName
        {
            get
            {
                return this.mFileName;
            }
        }

        #region Load and Remove State Files
        /// <summary>
        /// Load and activate the states associated with a file
        /// for a given iteration.
        /// </summary>
        /// <param name="iteration">The iteration to be loaded</param>
        public void LoadIteration(int iteration)
        {
            // The iteration must be set before LoadFile, because ParseLine filters lines by it.
            // States can only be tagged once the file is parsed.
            this.CurrentIteration = iteration;
            this.LoadFile();
            this.mEnabled = true;
            this.AddCurrentIterationStates();
        }

        /// <summary>
        /// Unloads a particular state file, removing highlighted farms and 
        /// removing the corresponding state descriptions from each tooltip.
        /// </summary>
        public void RemoveState()
        {
            // This only untags the points; mSymbols keeps them until ChangeIteration clears it.
            foreach (ISpatialObject item in mSymbols)
            {
                item.RemoveState(this.mStateName);
               
            }
            mEnabled = false;
        }

        /// <summary>
        /// Loads and activates the states for the current iteration.
        /// </summary>
        public void AddCurrentIterationStates()
        {
            //Sorted in ascending order of time period - i.e., sorted from 1 to n
            SortedList timePeriodList = mItCollection.GetTimePeriodList(this.CurrentIteration); //Gets a sorted set of farm indexes for each time period in the specified iteration 

            //If the list of farm indexes for time periods is null for some reason, return
            if (timePeriodList == null) return;

            //IDictionary enumerator allows enumeration of a dictionary of type SortedList (e.g., "Time Period","ArrayList of NLISCodes that have a state during that time period")
            IDictionaryEnumerator time_period_dict_enumerator = timePeriodList.GetEnumerator(); 

            //Enumerate over the dictionary, getting time_period, ArrayList pairs
            while (time_period_dict_enumerator.MoveNext())
            {
                //Get the time period
                int time_period = (int)time_period_dict_enumerator.Key;

                //Get the list of NLIS codes with state during this time period
                ArrayList nlis_codes_list = (ArrayList)time_period_dict_enumerator.Value;

                //Assign each nlis code (read below for explanation of nlis code)
                for (int i = 0; i < nlis_codes_list.Count; i++)
                {
                    int nlis_code = (int)nlis_codes_list[i]; //Each NLIS code actually is a pointer to a farm index, which we use to point to the Point object corresponding to the farm

                    ISpatialObject spatial_object = this.mfarmFile.GetFarmsSpatialObject(nlis_code); //Get the Point object defining that farm

                    // Farm indexes with no spatial object are skipped without error.
                    if (spatial_object != null)
                    {
                        //Tell the point object that it now has a state name, and provide some other arguments
                        spatial_object.AddState(this.mStateName, this.mPriority, this.mColour, time_period);
                        

                        //The point is added to the list of points of this state file
                        mSymbols.Add(spatial_object);

                        // This set is static and shared by every state file. Adding a point that
                        // is already present leaves the set unchanged.
                        mStateSymbols.Add(spatial_object);
                    }
                }
                
            }
            mEnabled = true;
        }

        /// <summary>
        /// Removes all the states, and removes all of the point objects from the list.
        /// </summary>
        public void ChangeIteration()
        {
            // States are removed before the list is cleared, because RemoveState walks mSymbols.
            // Clearing the static set drops the points of every state file, not only this one.
            RemoveState();
            mSymbols.Clear();
            mStateSymbols.Clear();
        }
        #endregion


        /// <summary>
        /// Loads the entire state file.
        /// </summary>
        /// <param name="currentIteration"></param>
        public void LoadEntireFile(int currentIteration)
        {
            // This flag is never reset, so every later load on this instance parses all
            // iterations. CurrentIteration still decides which iteration's states are tagged.
            loadAllIterations = true;
            this.CurrentIteration = currentIteration;
            this.LoadFile();
            this.mEnabled = true;
            this.AddCurrentIterationStates();
        }

        /// <summary>
        /// Parses each line of the state file and adds each iteration 
        /// number, timestep, farm indexes and if requested, farm source
        /// event strings to the file.
        /// </summary>
        /// <param name="line"></param>
        protected override void ParseLine(string line)
        {
                // Splits on single spaces: "2 14 305" gives iteration 2, step 14, farm index 305.
                // A double space yields an empty field, and converting it throws FormatException.
                string[] strParts = mregSpace.Split(line);
                if (strParts.Length <= 2)
                {
                    throw new FormatException("File must contain more than two columns");
                }
                int iteration = Convert.ToInt32(strParts[0]);
                // Iterations start at 1 and iteration n uses slot n-1. Each line adds at most one
                // slot, so iteration numbers are expected to rise by at most one over the lines
                // read. Slots are added even for lines that are skipped below.
                if (iteration > mMaximumTimePeriods.Count)
                    mMaximumTimePeriods.Add(0);

                if (!loadAllIterations && this.CurrentIteration != iteration)
                {
                    return;
                }
                int timeStep = Convert.ToInt32(strParts[1]); //Get the time period

                // The list is static, so the maximum covers every state file loaded and is never
                // lowered. If infected reaches step 40 and recovered step 75 in iteration 1,
                // MaximumTimePeriod(1) gives 75.
                if (timeStep > mMaximumTimePeriods[iteration - 1])
                {
                    mMaximumTimePeriods[iteration - 1] = timeStep;
                }
                int data = Convert.ToInt32(strParts[2]); //Get the NLIS code for this farm
                if (!this.mStoreSourceSectionName)
                    mItCollection.Add(iteration, timeStep, data); //Stored in the Iteration Collection
                else
                {
                    // With source names stored, each record needs a fourth column.
                    string sourceStateName = strParts[3]; //The source state name
                    mItCollection.Add(iteration, timeStep, data, sourceStateName);
                }
        }

        /// <summary>
        /// Gets the symbols(i.e. points) associated with this state file.
        /// </summary>
        public List<ISpatialObject> Symbols
        {
            get
            {
                return this.mSymbols;
            }
        }

        /// <summary>
        /// Gets the maximumm time period associated with a given 
        /// iteration. The maximum timestep can be used to work 
        /// out the maximum of any timestep based scrollbar or 
        /// scale value.
        /// </summary>
        /// <param name="iteration"></param>
        /// <returns></returns>
        public static int MaximumTimePeriod(int iteration)
        {
            // The iteration is 1-based. An iteration beyond every one read so far is out of range
            // and throws.
            return mMaximumTimePeriods[iteration - 1];
        }

        /// <summary>
        /// Gets the IterationCollection which is a set of all farm index
        /// values associated with particular time period and iteration.
        /// </summary>
        public IterationCollection GetIterationCollection
        {
            get { return mItCollection; }
        }

        /// <summary>
        /// Checks if a Specific state file is enabled i.e. the file
        /// has already been loaded.
        /// </summary>
        public bool Enabled
        {
            get
            {
                return this.mEnabled;
            }
        }

        /// <summary>
        /// Keeps track of the current iteration value
        /// </summary>
        public int CurrentIteration
        {
            get
            {
                return mIteration;
            }
            set
            {
                mIteration = value;
            }
        }

    }
}
