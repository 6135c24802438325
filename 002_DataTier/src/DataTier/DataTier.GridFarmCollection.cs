namespace DataTier
{
	using System;
	using System.Collections;

	/// <summary>
	/// Summary description for GridFarmCollection.
	/// </summary>
	public class GridFarmCollection
	{
		//2d farmCollection
		private Grid[][] _array;
		
		//dimensions of the _array
		private int _xbins;
		private int _ybins;

		//extent of the collection
		private double _xmin = 0.0;
		private double _ymin = 0.0;
		private double _xmax = 0.0;
		private double _ymax = 0.0;

		//size of individual grid
		private double _xstep = 0.0;
		private double _ystep = 0.0;

		//farm Comparer
		private FarmComparer _farmComparer = new FarmComparer();
		private GridComparer _gridComparer = new GridComparer();

		public GridFarmCollection(FarmFile farms, int xbins, int ybins)
		{
			//get array dimensions
			this._xbins = xbins;
			this._ybins = ybins;

			//Initialize the array
			_array = new Grid[xbins][];
			for(int i = 0 ; i < xbins ; i++)
				_array[i] = new Grid[ybins];
			for(int i = 0 ; i < xbins ; i++)
			{
				for(int j = 0 ; j < ybins ; j++)
				{
					_array[i][j] = new Grid();
				}
			}

			Farm[] flocks = farms.GetAllFarms();

			//calucate Extent of our drawing space
			CalculateExtent(flocks);
			
			//Calculate cell height/width
			_xstep = (_xmax - _xmin) / xbins;
			_ystep = (_ymax - _ymin) / ybins;
			
			//index the flocks into their correlating grid square
			for(int i = 0 ; i < flocks.Length ; i++)
			{
				//get centroid of the flock
				double x = flocks[i].ISpatialObject.GetCentroid().X;
				double y = flocks[i].ISpatialObject.GetCentroid().Y;

				//determine the difference (positive value) between the centroid and the xmin/ymin
				double x1 = x - _xmin;
				double y1 = y - _ymin;

				if(x1 < 0 || y1 < 0)
					throw(new Exception("Negative difference, check coordiante system"));

				//determine the grid square number the flock should go into
				int xi = Math.Min((int)Math.Floor(x1 / _xstep), xbins - 1);
				int yi = Math.Min((int)Math.Floor(y1 / _ystep), ybins - 1);
					
				if(xi < 0 || xi > xbins || yi < 0 || yi > ybins)
					throw(new Exception("Farm did not fall correctly into a gird"));

				//Add the flock to the correct square
				this._array[xi][yi].Add(flocks[i]);
			}
		}

		//gets the neighbours of the given flock
		public double[] GetNeighbours(Farm farm, double radius)
		{
            double x = farm.ISpatialObject.GetCentroid().X;
			double y = farm.ISpatialObject.GetCentroid().Y;

			
			Farm[] allWithinRadius = GetNeighbouringFarmsByRadius(farm, radius);
			double[] dist = new double[allWithinRadius.Length];

			double rad = Math.Pow(radius, 2);
			double myd = 0.0;
			double xMin = x - radius;
			double xMax = x + radius;
			double yMin = y - radius;
			double yMax = y + radius;

			for(int i = 0 ; i < allWithinRadius.Length ; i++)
			{
				double tmpx = allWithinRadius[i].ISpatialObject.GetCentroid().X;
				double tmpy = allWithinRadius[i].ISpatialObject.GetCentroid().Y;

				// A bounding-box test cheaply discards farms before the squared distance is
				// computed.
				if(tmpx >= xMin && tmpx <= xMax && tmpy >= yMin && tmpy <= yMax)
				{
					myd = Math.Pow(x - tmpx, 2) + Math.Pow(y - tmpy, 2);
					// Squared distances are compared against the squared radius to avoid a square
					// root per farm.
					if(rad >= myd)
					{
						dist[i] = Math.Sqrt(myd);
					}
				}
			}

			return dist;
		}

		//gets the neighbours of the given flock
		public void GetNearestNeighbour(Farm farm)
		{
            double x = farm.ISpatialObject.GetCentroid().X;
            double y = farm.ISpatialObject.GetCentroid().Y;

			
			Farm[] allWithinRadius = new Farm[0];
			// The search radius grows by 1000 from 100000 until some farm is found or the limit is
			// reached.
			int radius = 100000;
			int radiusMax = 1000000000;

			while(allWithinRadius.Length <= 0 && radius < radiusMax)
			{
				allWithinRadius = GetNeighbouringFarmsByRadius(farm, radius);
				radius += 1000;
			}

			double nearestDist = 0.0;
			double currentDist = 0.0;
			Farm NN = null;

			//set the nearesetDistance so when we start we'll always have a NN
			nearestDist = double.MaxValue;

			for(int i = 0 ; i < allWithinRadius.Length ; i++)
			{
				//calculate the distance
				if( allWithinRadius[i] != null && allWithinRadius[i].Key != farm.Key)
				{
					currentDist = Math.Pow(x - allWithinRadius[i].ISpatialObject.GetCentroid().X, 2) + Math.Pow(y - allWithinRadius[i].ISpatialObject.GetCentroid().Y, 2);
	
					if(currentDist < nearestDist)
					{
						nearestDist = currentDist;
						NN = allWithinRadius[i];
					}
				}
			}

			// When no neighbour is found, NN is null and the distance is the square root of the
			// starting value.
			farm.SetNN(NN, Math.Sqrt(nearestDist));
		}

		protected Farm[] GetNeighbouringFarmsByRadius(Farm farm, double radius)
		{
            double x = farm.ISpatialObject.GetCentroid().X;
            double y = farm.ISpatialObject.GetCentroid().Y;

			double x1 = x - _xmin;
			double y1 = y - _ymin;

                    
			int xii		= Convert.ToInt32(x1 / _xstep) - 1;
			int yii		= Convert.ToInt32(y1 / _ystep) - 1;


			// Cell bounds use the same cell index as indexing, from the offsets of the radius
			// bounds from the minimum.
			int xMin = (int)Math.Floor((x1 - radius) / _xstep);
			int xMax = (int)Math.Floor((x1 + radius) / _xstep);
			int yMin = (int)Math.Floor((y1 - radius) / _ystep);
			int yMax = (int)Math.Floor((y1 + radius) / _ystep);

			ArrayList entities = new ArrayList();

			for(int i = xMin ; i <= xMax ; i++)
			{
				// Cells outside the grid are skipped, so a radius reaching past the edge is
				// clipped.
				if(i >= 0 && i < _xbins)
				{
					for(int j = yMin ; j <= yMax ; j++)
					{
						if(j >= 0 && j < _ybins)
						{
							Farm[] tmpFarms = _array[i][j].GetAllFarms();
							
							for(int v = 0 ; v < tmpFarms.Length ; v++)
							{
								if(farm.Key != tmpFarms[v].Key)
								{
									entities.Add(tmpFarms[v]);
								}
							}
						}
					}
				}
			}

			return entities.ToArray(typeof(Farm)) as Farm[];
		}

		//determine the min and max extents of entire flock collection to accomodate for irregulariities in the shape of flocks
		protected void CalculateExtent(Farm[] farms)
		{
			for(int i = 0 ; i < farms.Length ; i++)
			{
                double x = farms[i].ISpatialObject.GetCentroid().X;
                double y = farms[i].ISpatialObject.GetCentroid().Y;
				if(x < _xmin)
					_xmin = x;
				else if(x > _xmax)
					_xmax = x;

				if(y < _ymin)
					_ymin = y;
				else if(y > _ymax)
					_ymax = y;
			}

		}

		#region inner Grid Location class to avoid sorting 2d array
		public struct GridLocation
		{
			public int X;
			public int Y;

			public GridLocation(int x, int y)
			{
				this.X = x;
				this.Y = y;
			}

		}

		public class GridComparer : IComparer
		{
			public GridComparer()
			{}

			public int Compare(object object1, object object2)
			{
				// Boxed structs are compared by reference here, so equal locations reach the field
				// comparison.
				if(object1 == object2) return 0;
				if(object1 == null)	 return -1;
				if(object2 == null)	 return  1;

				int x1 = ((GridLocation) object1).X;
				int x2 = ((GridLocation) object2).X;

				int y1 = ((GridLocation) object1).Y;
				int y2 = ((GridLocation) object2).Y;

				int ret = x1.CompareTo(x2);
				if(ret != 0) return ret;

				return y1.CompareTo(y2);
			}
		}

		#endregion

		public class Grid
		{
			private ArrayList _arlFarms = new ArrayList();
			private Farm[] _farms = null;

			public Grid()
			{

			}


			public void Add(Farm farm)
			{
				// The cached array is dropped on every add so GetAllFarms rebuilds it.
				_farms = null;
				_arlFarms.Add(farm);
			}

			public int Count
			{
				get{return _arlFarms.Count;}
			}

			/// <summary>
			/// The array is cached and the same instance is returned until the next Add.
			/// </summary>
			public Farm[] GetAllFarms()
			{
				if(_farms != null)
					return _farms;
				_farms = _arlFarms.ToArray(typeof(Farm)) as Farm[];
				_arlFarms.TrimToSize();

				return _farms;

			}

		}

	}
}
