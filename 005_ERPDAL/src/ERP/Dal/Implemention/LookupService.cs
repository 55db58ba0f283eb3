/*
 * Serves lookup lists of Id/Text pairs, plus monthly paid-salary figures as Dashboard rows, read
 * from the ERPEntities database context. Each method opens its own context, runs one LINQ query,
 * and turns the rows into a list before the context is disposed. Every method wraps its outcome in
 * a Result carrying IsSuccess, Message and Exception rather than letting an exception escape, so
 * callers must check IsSuccess. The methods share no state, so they can be called in any order.
 */
using ERP.Dal.Interface;
using ERP.Model;
using System;
using System.Collections.Generic;
using System.Linq;

namespace ERP.Dal.Implemention
{
	/// <summary>
	/// Lookups other than the two by-department employee lists and the salary chart are filtered to
	/// IsActive rows and sorted by their display text or year, and a filter that matches nothing
	/// yields an empty list with IsSuccess true.
	/// </summary>
	public class LookupService : ILookupService
	{
		public Result<List<Item>> GetAllFinancialYear()
		{
			Result<List<Item>> result = new Result<List<Item>>();

			try
			{
				// IsSuccess starts false and only becomes true after the query has run without
				// throwing, so a partly filled result is never reported as a success.
				result.IsSuccess = false;

				using (var ctx = new ERPEntities())
				{
					var data = from f in ctx.FinancialYearMasters
							   where f.IsActive == true
							   orderby f.Year
							   select new Item()
							   {
								   // The list is ordered by the Year column, not by the
								   // FinancialYear text shown to the user, so the two orders can
								   // differ.
								   Id = f.FinancialYearID,
								   Text = f.FinancialYear
							   };

					// ToList runs inside the using block so the query executes while the context
					// is still open; returning the deferred query instead would fail once the
					// context is disposed.
					result.Data = data.ToList();
				}

				result.IsSuccess = true;
			}
			catch (Exception ex)
			{
				result.IsSuccess = false;
				// Only the top-level exception message is copied here; inner exception details
				// stay reachable through the Exception property.
				result.Message = ex.Message;
				result.Exception = ex;
			}

			return result;
		}

		public Result<List<Item>> GetAllEmployeeByDepartmentId(Guid p_DepartmentId)
		{
			Result<List<Item>> result = new Result<List<Item>>();

			try
			{
				result.IsSuccess = false;

				using (var ctx = new ERPEntities())
				{
					// Unlike the other employee lists, this one keeps employees whose IsLeave is
					// true and applies no ordering, so rows come back in whatever order the
					// database returns them.
					var data = ctx.EmployeeMasters.Where(e => e.DepartmentId == p_DepartmentId && e.IsActive == true)
						   .Select(e => new Item()
						   {
							   Id = e.EmployeeID,
							   Text = e.FirstName + " " + e.LastName
						   });

					// Text joins first and last name with a single space, so for example "Ann" and
					// "Lee" become "Ann Lee".
					result.Data = data.ToList();
				}

				result.IsSuccess = true;
			}
			catch (Exception ex)
			{
				result.IsSuccess = false;
				result.Message = ex.Message;
				result.Exception = ex;
			}

			return result;
		}

		public Result<List<Item>> GetAllActiveEmployeeByDepartmentId(Guid p_DepartmentId)
		{
			Result<List<Item>> result = new Result<List<Item>>();

			try
			{
				result.IsSuccess = false;

				using (var ctx = new ERPEntities())
				{
					// Guid.Empty works as a wildcard: passing it drops the department test, so
					// every active employee not on leave in any department is returned, while any
					// other id limits the list to that department.
					var data = ctx.EmployeeMasters.Where(e => (p_DepartmentId == Guid.Empty ? true : e.DepartmentId == p_DepartmentId) &&
					e.IsActive == true && e.IsLeave == false)
						   .Select(e => new Item()
						   {
							   Id = e.EmployeeID,
							   Text = e.FirstName + " " + e.LastName
						   });

					result.Data = data.ToList();
				}

				result.IsSuccess = true;
			}
			catch (Exception ex)
			{
				result.IsSuccess = false;
				result.Message = ex.Message;
				result.Exception = ex;
			}

			return result;
		}

		public Result<List<Item>> GetAllCountry()
		{
			Result<List<Item>> result = new Result<List<Item>>();

			try
			{
				result.IsSuccess = false;

				using (var ctx = new ERPEntities())
				{
					// Countries are sorted alphabetically by CountryName, which is also the
					// displayed text.
					var data = from c in ctx.CountryMasters
							   where c.IsActive == true
							   orderby c.CountryName
							   select new Item()
							   {
								   Id = c.CountryID,
								   Text = c.CountryName
							   };

					result.Data = data.ToList();
				}

				result.IsSuccess = true;
			}
			catch (Exception ex)
			{
				result.IsSuccess = false;
				result.Message = ex.Message;
				result.Exception = ex;
			}

			return result;
		}

		public Result<List<Item>> GetAllStateByCountryId(Guid p_CountryId)
		{
			Result<List<Item>> result = new Result<List<Item>>();

			try
			{
				result.IsSuccess = false;

				using (var ctx = new ERPEntities())
				{
					// Passing a country id that has no active states gives an empty list with
					// IsSuccess still true, not a failure.
					var data = ctx.StateMasters.Where(s => s.CountryId == p_CountryId && s.IsActive == true)
						   .OrderBy(s => s.StateName)
						   .Select(s => new Item()
						   {
							   Id = s.StateID,
							   Text = s.StateName
						   });

					result.Data = data.ToList();
				}

				result.IsSuccess = true;
			}
			catch (Exception ex)
			{
				result.IsSuccess = false;
				result.Message = ex.Message;
				result.Exception = ex;
			}

			return result;
		}

		public Result<List<Item>> GetAllEmployeeType()
		{
			Result<List<Item>> result = new Result<List<Item>>();

			try
			{
				result.IsSuccess = false;

				using (var ctx = new ERPEntities())
				{
					var data = from e in ctx.EmployeeTypeMasters
							   where e.IsActive == true
							   orderby e.EmployeeType
							   select new Item()
							   {
								   Id = e.EmployeeTypeID,
								   Text = e.EmployeeType
							   };

					result.Data = data.ToList();
				}

				result.IsSuccess = true;
			}
			catch (Exception ex)
			{
				result.IsSuccess = false;
				result.Message = ex.Message;
				result.Exception = ex;
			}

			return result;
		}

		public Result<List<Item>> GetAllDepartment()
		{
			Result<List<Item>> result = new Result<List<Item>>();

			try
			{
				result.IsSuccess = false;

				using (var ctx = new ERPEntities())
				{
					var data = from d in ctx.DepartmentMasters
							   where d.IsActive == true
							   orderby d.Department
							   select new Item()
							   {
								   Id = d.DepartmentID,
								   Text = d.Department
							   };

					result.Data = data.ToList();
				}

				result.IsSuccess = true;
			}
			catch (Exception ex)
			{
				result.IsSuccess = false;
				result.Message = ex.Message;
				result.Exception = ex;
			}

			return result;
		}

		public Result<List<Item>> GetAllDesignation()
		{
			Result<List<Item>> result = new Result<List<Item>>();

			try
			{
				result.IsSuccess = false;

				using (var ctx = new ERPEntities())
				{
					var data = from d in ctx.DesignationMasters
							   where d.IsActive == true
							   orderby d.Designation
							   select new Item()
							   {
								   Id = d.DesignationID,
								   Text = d.Designation
							   };

					result.Data = data.ToList();
				}

				result.IsSuccess = true;
			}
			catch (Exception ex)
			{
				result.IsSuccess = false;
				result.Message = ex.Message;
				result.Exception = ex;
			}

			return result;
		}

		public Result<List<Item>> GetAllEmployeeGrade()
		{
			Result<List<Item>> result = new Result<List<Item>>();

			try
			{
				result.IsSuccess = false;

				using (var ctx = new ERPEntities())
				{
					var data = from e in ctx.EmployeeGradeMasters
							   where e.IsActive == true
							   orderby e.EmployeeGrade
							   select new Item()
							   {
								   Id = e.EmployeeGradeID,
								   Text = e.EmployeeGrade
							   };

					result.Data = data.ToList();
				}

				result.IsSuccess = true;
			}
			catch (Exception ex)
			{
				result.IsSuccess = false;
				result.Message = ex.Message;
				result.Exception = ex;
			}

			return result;
		}

		public Result<List<Item>> GetAllShift()
		{
			Result<List<Item>> result = new Result<List<Item>>();

			try
			{
				result.IsSuccess = false;

				using (var ctx = new ERPEntities())
				{
					var data = from s in ctx.ShiftMasters
							   where s.IsActive == true
							   orderby s.Shift
							   select new Item()
							   {
								   // The display text is built as Shift, a space, FromTime, " - ",
								   // then ToTime, so the time range appears after the shift name
								   // in one string.
								   Id = s.ShiftID,
								   Text = s.Shift + " " + s.FromTime + " - " + s.ToTime
							   };

					result.Data = data.ToList();
				}

				result.IsSuccess = true;
			}
			catch (Exception ex)
			{
				result.IsSuccess = false;
				result.Message = ex.Message;
				result.Exception = ex;
			}

			return result;
		}

		public Result<List<Item>> GetAllUnAssignSalaryEmployeeByDepartmentId(Guid p_DepartmentId)
		{
			Result<List<Item>> result = new Result<List<Item>>();

			try
			{
				result.IsSuccess = false;

				using (var ctx = new ERPEntities())
				{
					// Only employees with no EmployeeSalaries rows at all are kept; this list does
					// not check IsLeave, so employees on leave without a salary row are included.
					var data = ctx.EmployeeMasters.Where(e => e.IsActive == true && e.DepartmentId == p_DepartmentId &&
					   e.EmployeeSalaries.Count() == 0)
						   .Select(e => new Item()
						   {
							   Id = e.EmployeeID,
							   Text = e.FirstName + " " + e.LastName
						   });

					result.Data = data.ToList();
				}

				result.IsSuccess = true;
			}
			catch (Exception ex)
			{
				result.IsSuccess = false;
				result.Message = ex.Message;
				result.Exception = ex;
			}

			return result;
		}

		public Result<List<Item>> GetAllLeaveCategory()
		{
			Result<List<Item>> result = new Result<List<Item>>();

			try
			{
				result.IsSuccess = false;

				using (var ctx = new ERPEntities())
				{
					// Leave categories are sorted by their LeaveCategory text, which is also the
					// displayed text.
					var data = from l in ctx.LeaveCategoryMasters
							   where l.IsActive == true
							   orderby l.LeaveCategory
							   select new Item()
							   {
								   Id = l.LeaveCategoryID,
								   Text = l.LeaveCategory
							   };

					result.Data = data.ToList();
				}

				result.IsSuccess = true;
			}
			catch (Exception ex)
			{
				result.IsSuccess = false;
				result.Message = ex.Message;
				result.Exception = ex;
			}

			return result;
		}

		public Result<List<Dashboard>> GetSalaryChartDetailsByEmployeeId(Guid p_EmployeeId, Guid p_FinancialYearId)
		{
			Result<List<Dashboard>> result = new Result<List<Dashboard>>();

			try
			{
				result.IsSuccess = false;

				using (var ctx = new ERPEntities())
				{
					// Returns one Dashboard entry per paid-salary row, ordered by PaidDate;
					// several payments in the same month appear as separate entries rather than
					// being summed.
					var data = ctx.EmployeePaidSalaries.Where(e => e.EmployeeId == p_EmployeeId && e.FinancialYearId == p_FinancialYearId && e.IsActive == true)
						   .OrderBy(e => e.PaidDate)
						   .Select(e => new Dashboard()
						   {
							   Month = e.Month,
							   PaidTotalSalary = e.PaidTotalSalary ?? 0,
						   });
					result.Data = data.ToList();
				}


				result.IsSuccess = true;
			}
			catch (Exception ex)
			{
				result.IsSuccess = false;
				result.Message = ex.Message;
				result.Exception = ex;
			}

			return result;
		}

		public Result<List<Dashboard>> GetSalaryChartInfoForAllEmployee(Guid p_FinancialYearId)
		{
			Result<List<Dashboard>> result = new Result<List<Dashboard>>();

			try
			{
				result.IsSuccess = false;

				using (var ctx = new ERPEntities())
				{
					// The join with EmployeeMasters excludes salary rows of employees whose
					// IsLeave is true. Only Month and PaidTotalSalary are fetched, and the ToList
					// call pulls them into memory so that grouping and summing run in memory.
					// GroupBy keeps the order in which each month first appears, so months follow
					// their earliest PaidDate. Sum skips null amounts; for example, a month with
					// rows of 1000, 1500 and null gives a single entry of 2500.
					var data = ctx.EmployeePaidSalaries.Join(ctx.EmployeeMasters, e => e.EmployeeId, em => em.EmployeeID, (e, em) => new { e, em })
						   .Where(h => h.em.IsLeave == false && h.e.FinancialYearId == p_FinancialYearId && h.e.IsActive == true)
						   .OrderBy(h => h.e.PaidDate)
						   .Select(h => new { h.e.Month, h.e.PaidTotalSalary })
						   .ToList()
						   .GroupBy(x => x.Month)
						   .Select(s => new Dashboard
						   {
							   Month = s.Key,
							   PaidTotalSalary = Convert.ToDecimal(s.Sum(o => o.PaidTotalSalary)),
						   });

					// The data was already pulled into memory above, so this ToList only
					// materializes the grouped Dashboard entries.
					result.Data = data.ToList();
				}


				result.IsSuccess = true;
			}
			catch (Exception ex)
			{
				result.IsSuccess = false;
				result.Message = ex.Message;
				result.Exception = ex;
			}

			return result;
		}

		public Result<List<Item>> GetAllActiveEmployee()
		{
			Result<List<Item>> result = new Result<List<Item>>();

			try
			{
				result.IsSuccess = false;

				using (var ctx = new ERPEntities())
				{
					// This query applies no department filter and no ordering, so every active
					// employee not on leave is listed in database order.
					var data = from e in ctx.EmployeeMasters
							   where e.IsActive == true && e.IsLeave == false
							   select new Item()
							   {
								   Id = e.EmployeeID,
								   Text = e.FirstName + " " + e.LastName
							   };

					result.Data = data.ToList();
				}

				result.IsSuccess = true;
			}
			catch (Exception ex)
			{
				result.IsSuccess = false;
				result.Message = ex.Message;
				result.Exception = ex;
			}

			return result;
		}

		public Result<List<Item>> GetAllEducation()
		{
			Result<List<Item>> result = new Result<List<Item>>();

			try
			{
				result.IsSuccess = false;

				using (var ctx = new ERPEntities())
				{
					// Education entries are sorted by EducationName, which is also the displayed
					// text.
					var data = from d in ctx.EducationMasters
							   where d.IsActive == true
							   orderby d.EducationName
							   select new Item()
							   {
								   Id = d.EducationID,
								   Text = d.EducationName
							   };

					result.Data = data.ToList();
				}

				result.IsSuccess = true;
			}
			catch (Exception ex)
			{
				result.IsSuccess = false;
				result.Message = ex.Message;
				result.Exception = ex;
			}

			return result;
		}
	}
}
