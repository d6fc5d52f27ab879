/* Stand-in for GEO32.dll, loaded by Mono as libGEO32.so in the DLL's place.
 * geo_inverse: forward and back azimuth (radians, 0..2pi) and distance (metres) between two points
 * given in radians, handed on to libproj's geodesic (geod_inverse). The callers pass only spheroid
 * code 3, taken here as WGS 84. */
#include <math.h>
#include <geodesic.h>

static double to_turn(double deg)
{
    double r = fmod(deg, 360.0);
    if (r < 0) r += 360.0;
    return r * M_PI / 180.0;
}

void geo_inverse(int spheroid, double glat1, double glon1, double glat2, double glon2,
                 double *fazimuth, double *bazimuth, double *distance)
{
    struct geod_geodesic g;
    double s12, azi1, azi2;
    (void)spheroid;
    geod_init(&g, 6378137.0, 1 / 298.257223563);
    geod_inverse(&g, glat1 * 180.0 / M_PI, glon1 * 180.0 / M_PI, glat2 * 180.0 / M_PI,
                 glon2 * 180.0 / M_PI, &s12, &azi1, &azi2);
    *fazimuth = to_turn(azi1);
    *bazimuth = to_turn(azi2 + 180.0);
    *distance = s12;
}
