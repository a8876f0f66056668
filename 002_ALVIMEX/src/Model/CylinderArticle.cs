/*
 * Places a cylinder from the maths model into the scene as a catalog shape. It picks a horizontal
 * or vertical designation, maps the cylinder's dimensions onto a size vector and sets a rotation
 * angle in degrees. Cylinders in any other orientation are not placed.
 */
using System;
using KD.Maths;
using ALVIMEX.Model;
using ALVIMEX.SDKComponent;

namespace ALVIMEX.Model
{
    public class CylinderArticle : Article
    {
        public CylinderArticle(AppliComponent appli, int object_id = -1)
            : base(appli, object_id)
        {
        }

        /// <summary>
        /// Returns null when the cylinder is neither horizontal nor vertical. Otherwise it creates
        /// a new article and hands it to the inherited AddInScene.
        /// </summary>
        public static CylinderArticle AddInScene(AppliComponent appli, KD.Maths.Cylinder cylinder)
        {
            double angle = 0;
            string designation = string.Empty;
            Vec3d position = cylinder.Position;
            Vec3d size = new Vec3d();
            if (cylinder.IsHorizontal())
            {
                designation = "CYLC H";
                // Dimension.y fills the first size axis and Dimension.x fills the other two.
                size.Set(cylinder.Dimension.y, cylinder.Dimension.x, cylinder.Dimension.x);
                Vec2d dir = new Vec2d(cylinder.Direction.x, cylinder.Direction.y);
                // Converts the planar direction's angle from radians to degrees, so pi/2 becomes
                // 90.
                angle = dir.Angle()*180/Math.PI;
            }
            else if (cylinder.IsVertical())
            {
                designation = "CYLC V";
                // The height is scaled by Direction.z, so its sign follows the direction's z
                // component.
                size.Set(cylinder.Dimension.x, cylinder.Dimension.x, cylinder.Dimension.y*cylinder.Direction.z);
                angle = 0;
            }
            else
            {
                return null;
            }
            
            CylinderArticle article = new CylinderArticle(appli);
            article.AddInScene(CylinderArticle.Const.CatalogFileName, designation, size, position, angle);
            return article;
        }

        /// <summary>
        /// Uses new to hide any Const declared on the base class.
        /// </summary>
        public new class Const
        {
            public const string CatalogFileName = "@FORMES.cat";
        }
    }
}
