/*
 * Maps a source position (az, alt) to a dome position by interpolating inside a triangle of stored
 * calibration points, with separate normal and opposite point sets. init sizes both sets, addPoint
 * fills them with each point plus azimuth-shifted and mirrored copies, and calculate measures,
 * sorts and searches the chosen set for an enclosing triangle. calculate reorders and annotates
 * the stored arrays in place, and records the triangle it used in T1..T3 for the get_T accessors.
 * exit resets the counters.
 */
using System;

namespace DomeMapPoint_Org
{
    /// <summary>
    /// A class rather than a bare int, so addPoint can pick either counter through one reference
    /// and have c.val++ update the shared field.
    /// </summary>
    public class MyInteger
    {
        public int val;
    }

        /// <summary>
        /// Public class.
        /// </summary>
	public class DomeMapPoint_Dll
	{
		/// <summary>
		/// Orders points by ascending distance, which calculate fills in just before sorting.
		/// </summary>
		public class PointComparer: System.Collections.Generic.IComparer<Point>
		{
			int System.Collections.Generic.IComparer<Point>.Compare(Point x, Point y)
			{
				if(x.distance > y.distance) return 1;
				if(x.distance < y.distance) return -1;
				return 0;
			}
		}
		/// <summary>
		/// Slot capacity of each array, six slots per calibration point as set by init.
		/// </summary>
		private int n_normal = 0;
		private int n_oposite = 0;
		
		/// <summary>
		/// Number of slots written so far; calculate reads only this many entries.
		/// </summary>
		private MyInteger c_normal = new MyInteger();
		private MyInteger c_oposite = new MyInteger();
		
		private Point[] points_original_normal;
		private Point[] points_original_oposite;

		/// <summary>
		/// Hold up to two edge crossings found by h_proportion and v_proportion, each counted by
		/// its counter.
		/// </summary>
		private Proportion[] h_proportions = new Proportion[2];
		private Proportion[] v_proportions = new Proportion[2];
		
		private int ph_counter = 0;
		private int pv_counter = 0;
        /// <summary>
        /// Vertices used by the last calculate call; all three are the same point on an exact match
        /// or on failure.
        /// </summary>
        private Point T1, T2, T3;

        /// <summary>
        /// Sign of the cross product of (p1 - p0) and (p2 - p0) in source coordinates: p0=(0,0),
        /// p1=(1,0), p2=(0,1) gives 1, collinear points give 0. -2 is reached only when area is
        /// NaN.
        /// </summary>
        int ccw(Point p0, Point p1, Point p2)
		{
			//Let a = (x1 - x0, y1 - y0).
			//Let b = (x2 - x0, y2 - y0).
			double area = (p1.T_az - p0.T_az) * (p2.T_alt - p0.T_alt) - (p1.T_alt - p0.T_alt) * (p2.T_az - p0.T_az);
			if(area == 0)
				return 0;
			if(area < 0)
				return -1;
			if(area > 0)
				return 1;
			return -2;
		}

		/// <summary>
		/// Private method.
		/// Centered between (point_0,point_1) && (point_1,point_2) && (point_2,point_0).
		/// </summary>
		int contains(Point T1, Point T2, Point T3, Point T)
		{
			// Returns 1 only when T lies strictly on the same side of all three edges; a point on
			// an edge or vertex gives 0.
			if((ccw(T1,T2,T) == 1 || ccw(T1,T2,T) == -1) && ccw(T1,T2,T) == ccw(T2,T3,T) && ccw(T1,T2,T) == ccw(T3,T1,T))
				return 1;
			return 0;
		}
		
		/// <summary>
		/// Public method for all orthogonal configurations.
		/// <para>Reserves memory for the normal and the oposite point lists.</para>
		/// </summary>
		public void init(int number_of_points_normal, int number_of_points_oposite)
		{
			c_normal.val = 0;
			// Each point can take up to six slots (itself, two azimuth shifts, and the mirrored
			// point with two shifts), so 10 points give 60 slots.
			n_normal=number_of_points_normal*2*3;

			points_original_normal = new Point[n_normal];
			
			c_oposite.val = 0;
			n_oposite=number_of_points_oposite*2*3;

			points_original_oposite = new Point[n_oposite];
		}

		/// <summary>
		/// Public method for all orthogonal configurations.
		/// <para>Adds a time base position (az,alt) and its dome position (az,alt) to the normal or oposite memory place.</para>
		/// </summary>
		public void addPoint(bool isOpositeMode, double T_az, double T_alt, double D_az, double D_alt)
		{
			Point[] points_original;
			MyInteger c;
			int n;

			if(isOpositeMode)
			{
				points_original = points_original_oposite;
				c = c_oposite;
				n = n_oposite;
			}
			else
			{
				points_original = points_original_normal;
				c = c_normal;
				n = n_normal;
			}

			// Moves D_az by 360 when that brings it closer to T_az: T_az=5, D_az=355 becomes
			// D_az=-5.
			if((T_az-(D_az+360))*(T_az-(D_az+360)) < (T_az-D_az)*(T_az-D_az))
			{
				D_az += 360;
			}
			if((T_az-(D_az-360))*(T_az-(D_az-360)) < (T_az-D_az)*(T_az-D_az))
			{
				D_az -= 360;
			}
			// Needs room for all six slots even when only three are written; once fewer than six
			// remain, further points are dropped without notice.
			if(c.val + 6 <= n)
			{
				/* original point */
				points_original[c.val].T_az = T_az;
				points_original[c.val].T_alt = T_alt;
				points_original[c.val].D_az = D_az;
				points_original[c.val].D_alt = D_alt;
				points_original[c.val].distance = 0;
				c.val++;
				// The +360 and -360 copies let a query near the 0/360 seam find neighbours across
				// it.
				points_original[c.val].T_az = T_az + 360;
				points_original[c.val].T_alt = T_alt;
				points_original[c.val].D_az = D_az + 360;
				points_original[c.val].D_alt = D_alt;
				points_original[c.val].distance = 0;
				c.val++;
				points_original[c.val].T_az = T_az - 360;
				points_original[c.val].T_alt = T_alt;
				points_original[c.val].D_az = D_az - 360;
				points_original[c.val].D_alt = D_alt;
				points_original[c.val].distance = 0;
				c.val++;
				// Points below 90 degrees also get a copy reflected over the zenith: az turned by
				// 180 and alt becomes 180 - alt, so T_az=200, T_alt=60 gives 20, 120.
				if(T_alt < 90)
				{/* adding symetric source point around azimut 180 degree and altitude 90 degree */
					if(T_az + 180 > 360)
						points_original[c.val].T_az = T_az - 180;
					else
						points_original[c.val].T_az = T_az + 180;
					points_original[c.val].T_alt = 180 - T_alt;
					if(D_az + 180 > 360)
						points_original[c.val].D_az = D_az - 180;
					else
						points_original[c.val].D_az = D_az + 180;
					points_original[c.val].D_alt = 180 - D_alt;
					points_original[c.val].distance = 0;
					c.val++;
					if(T_az + 180 > 360)
						points_original[c.val].T_az = T_az - 180 + 360;
					else
						points_original[c.val].T_az = T_az + 180 + 360;
					points_original[c.val].T_alt = 180 - T_alt;
					if(D_az + 180 > 360)
						points_original[c.val].D_az = D_az - 180 + 360;
					else
						points_original[c.val].D_az = D_az + 180 + 360;
					points_original[c.val].D_alt = 180 - D_alt;
					points_original[c.val].distance = 0;
					c.val++;
					if(T_az + 180 > 360)
						points_original[c.val].T_az = T_az - 180 - 360;
					else
						points_original[c.val].T_az = T_az + 180 - 360;
					points_original[c.val].T_alt = 180 - T_alt;
					if(D_az + 180 > 360)
						points_original[c.val].D_az = D_az - 180 - 360;
					else
						points_original[c.val].D_az = D_az + 180 - 360;
					points_original[c.val].D_alt = 180 - D_alt;
					points_original[c.val].distance = 0;
					c.val++;
				}
			}
		}

		/// <summary>
		/// Public method.
		/// After all point were set, you "must" also call exit().
		/// </summary>
		public void exit()
		{
			// Only counters are reset; the arrays stay allocated until the next init.
			ph_counter = pv_counter = 0;
			n_normal = n_oposite = 0;
			c_normal.val = c_oposite.val = 0;
		}

		private void h_proportion(Point T, Point T1, Point T2)
		{
			double prop = -1;

			// If T's azimuth lies between the edge ends, in either order, prop is the fraction
			// from T1 toward T2; both branches give the same value, e.g. T1=10, T2=0, T=4 gives
			// 0.6.
			if(T1.T_az <= T.T_az && T.T_az <= T2.T_az)
			{
				prop = (T.T_az - T1.T_az)/(T2.T_az - T1.T_az);
			}
			if(T2.T_az <= T.T_az && T.T_az <= T1.T_az)
			{
				prop = 1 - (T.T_az - T2.T_az)/(T1.T_az - T2.T_az);
			}
			if(prop != -1)
			{
				h_proportions[ph_counter].T1 = T1;
				h_proportions[ph_counter].T2 = T2;
				h_proportions[ph_counter].proportion = prop;
				ph_counter++;
			}
		}
		
		/// <summary>
		/// Same as h_proportion, but along altitude.
		/// </summary>
		private void v_proportion(Point T, Point T1, Point T2)
		{
			double prop = -1;
			if(T1.T_alt <= T.T_alt && T.T_alt <= T2.T_alt)
			{
				prop = (T.T_alt - T1.T_alt)/(T2.T_alt - T1.T_alt);
			}
			if(T2.T_alt <= T.T_alt && T.T_alt <= T1.T_alt)
			{
				prop = 1 - (T.T_alt - T2.T_alt)/(T1.T_alt - T2.T_alt);
			}
			if(prop != -1)
			{
				v_proportions[pv_counter].T1 = T1;
				v_proportions[pv_counter].T2 = T2;
				v_proportions[pv_counter].proportion = prop;
				pv_counter++;
			}
		}
		
		private Point calc_D_point_from_proportion(Point D1, Point D2, double prop)
		{
			Point D = new Point();
			
			// Linear interpolation of the dome position: D1.D_az=10, D2.D_az=20, prop=0.25 gives
			// 12.5.
			D.D_az = D1.D_az + (D2.D_az - D1.D_az) * prop;
			D.D_alt = D1.D_alt + (D2.D_alt - D1.D_alt) * prop;
			
			return D;
		}
		
		/// <summary>
		/// Public method.
		/// <para>Check whether you are in opposite ot normal memory position: isOpositeMode.</para>
		/// </summary>
		public Point calculate(bool isOpositeMode, double az, double alt, double accuracy, double radius)
		{
			Point result_point;
			int size = 0;

			result_point = new Point();
			result_point.T_az = az;
			result_point.T_alt = alt;
			result_point.D_az = 0;
			// D_alt defaults to the query altitude; D_az is overwritten on every return path.
			result_point.D_alt = alt;
			result_point.distance = 0;
			
			ph_counter = pv_counter = 0;
			
			int k=0;
			int i1 = 0, i2 = 1, i3 = 2;

			Point[] points = null;

			if(isOpositeMode)
			{
				size = c_oposite.val;
				points = points_original_oposite;
			}
			else
			{
				size = c_normal.val;
				points = points_original_normal;
			}
		
			// An empty set yields D_az = D_alt = -1, the same marker used for a failed search.
			if(size == 0)
			{/* Union, output calculation problem */
				result_point.D_az = -1;
				result_point.D_alt = -1;
				return result_point;
			}
				
			for (k=0; k < size; k++)
			{
				// A stored point within accuracy is returned as is, including its own T
				// coordinates, without sorting.
				points[k].distance = Math.Sqrt((points[k].T_az - az) * (points[k].T_az - az) + (points[k].T_alt - alt) * (points[k].T_alt - alt));
				if(points[k].distance <= accuracy)
				{
					result_point = points[k];
					i3 = i2 = i1 = k;
					T1 = points[i1];
					T2 = points[i2];
					T3 = points[i3];
				    return result_point;
				}
			}
			
			// Sorts the stored array itself, so later calls see it in this order.
			Array.Sort<Point>(points,0,size,new PointComparer());
			
			i1 = 0; i2 = 1; i3 = 2;
  			
			bool isout1 = false, isout2 = false;
			// Keeps the nearest point as i1 and scans i2 and i3 outward, skipping i3 == i2, until
			// a triangle contains the query or candidates run out or exceed radius.
			while(!isout2 && contains(points[i1],points[i2],points[i3],result_point) == 0)
			{
				isout1 = false;
				while(!isout1 && contains(points[i1],points[i2],points[i3],result_point) == 0)
				{
					i3 = (i3 + 1 == i2) ? i3 + 2 : i3 + 1;
					if(i3 >= size || points[i3].distance > radius)
						isout1 = true;
				}
				if(i3 < size && contains(points[i1],points[i2],points[i3],result_point) == 1)
					break;
				i2++; i3 = 1;
				if(i2 >= size || points[i2].distance > radius)
					isout2 = true;
			}

			// A failed search returns -1, -1, with T1..T3 set to the nearest point.
			if(i1 >= size || i2 >= size || i3 >= size || isout1 == true || isout2 == true)
			{/* Error - output calculation problem */
				result_point.D_az = -1;
				result_point.D_alt = -1;
				T1 = points[0];
				T2 = points[0];
				T3 = points[0];
				return result_point;
			}

			if(contains(points[i1],points[i2],points[i3],result_point) == 1)
			{
				double x1, y2;
				x1 = y2 = 0;

				if(points[i1].D_az == points[i2].D_az && points[i1].D_az == points[i3].D_az)
				{/* group of points on one line -> az is straight on all azimuth in time */
					x1 = points[i1].D_az;
				}
				else
				{
					// Edges are tried in order and the third only when fewer than two hits exist,
					// so neither counter exceeds the two-slot arrays.
					h_proportion(result_point,points[i1],points[i2]);
					h_proportion(result_point,points[i2],points[i3]);
					if(ph_counter != 2)
						h_proportion(result_point,points[i3],points[i1]);
					v_proportion(result_point,points[i1],points[i2]);
					v_proportion(result_point,points[i2],points[i3]);
					if(pv_counter != 2)
						v_proportion(result_point,points[i3],points[i1]);
				
					// ha/hb are the dome points where the triangle boundary crosses the query
					// altitude, va/vb where it crosses the query azimuth.
					Point ha = calc_D_point_from_proportion(v_proportions[0].T1,v_proportions[0].T2,v_proportions[0].proportion);
					Point hb = calc_D_point_from_proportion(v_proportions[1].T1,v_proportions[1].T2,v_proportions[1].proportion);
					Point va = calc_D_point_from_proportion(h_proportions[0].T1,h_proportions[0].T2,h_proportions[0].proportion);
					Point vb = calc_D_point_from_proportion(h_proportions[1].T1,h_proportions[1].T2,h_proportions[1].proportion);
				
					if(va.D_az == vb.D_az && ha.D_az == hb.D_az)
					{/* group of points on one line -> az is straight on all azimuth in time */
						x1 = va.D_az;
					}
					else if(ha.D_alt == hb.D_alt && va.D_alt == vb.D_alt)
					{/* group of points on one line -> az is straight on all altitude in time */
						x1 = ha.D_az;
					}
					else if(va.D_az == vb.D_az && va.D_alt == vb.D_alt)
					{/* group of points on one line -> az is straight on special case in time */
						x1 = va.D_az;
					}
					else if(ha.D_az == hb.D_az && ha.D_alt == hb.D_alt)
					{/* group of points on one line -> az is straight on special case in time */
						x1 = ha.D_az;
					}
					else
					{
						// Intersection of line ha-hb with line va-vb in dome coordinates:
						// ha=(10,20), hb=(30,40), va=(20,0), vb=(20,50) gives x1=20.
						x1 = ((hb.D_az-ha.D_az)*(vb.D_az*va.D_alt-va.D_az*vb.D_alt)+(ha.D_az*hb.D_alt-hb.D_az*ha.D_alt)*(vb.D_az-va.D_az))/((va.D_alt-vb.D_alt)*(hb.D_az-ha.D_az)+(hb.D_alt-ha.D_alt)*(vb.D_az-va.D_az));
					}

					if(ha.D_az == hb.D_az)
					{/* straight line for given position alt */
						y2 = result_point.T_alt;
					}
					else
					{
						// Altitude on line ha-hb at x1; the example above gives y2=30.
						y2 = ((hb.D_alt-ha.D_alt)*x1+hb.D_az*ha.D_alt-ha.D_az*hb.D_alt)/(hb.D_az-ha.D_az);
					}
				}

				/* If az is between 0 - 360, we must check output az */
				if(x1 >= 0 && x1 <= 360)
				{/* Simply OK */
					result_point.D_az = x1;
				}
				else
				{
					// Folds one wrap back into range: -5 becomes 355, 365 becomes 5.
					if(x1 < 0)
						result_point.D_az = x1 + 360;
					else
						result_point.D_az = x1 - 360;
				}				
				result_point.D_alt = y2;
			}
			else
			{
				result_point.D_az = points[0].D_az;
				result_point.D_alt = points[0].D_alt;
				i3 = i2 = i1 = 0;
			}
			// Stores the triangle's vertices for get_T1..get_T3.
			T1 = points[i1];
			T2 = points[i2];
			T3 = points[i3];
			return result_point;
		}

		public Point get_T1()
		{
			return T1;
		}
		public Point get_T2()
		{
			return T2;
		}
		public Point get_T3()
		{
			return T3;
		}
	}

	internal struct Proportion
	{
		public Point T1;
        public Point T2;
        public double proportion;
    }

        public enum TPointStatus : byte
        {
            st_None = 0,
            st_Genrated = 1,
            st_StandardProcMaping = 2,
            st_ManualMapped = 3,
            st_Selected = 5
        }

        /// <summary>
        /// T_az/T_alt hold the source position, D_az/D_alt the dome position, and distance is
        /// scratch written by calculate.
        /// </summary>
        public struct Point
        {
            public double T_az;
            public double T_alt;
            public double D_az;
            public double D_alt;
            public double distance;

            public TPointStatus status;
            public bool PierFlip;
        }
}
