/*
 * Reads, soft-deletes and saves employee grades, turning each EmployeeGradeMaster row into an
 * EmployeeGrade model whose name is taken from the EmployeeGrade column. A new ERPEntities context
 * is created and disposed inside every method, so the methods carry no shared state and can be
 * called in any order. Each method catches its exceptions and returns a Result whose IsSuccess,
 * Message and Exception describe the outcome. A grade can be deactivated only while no active
 * employee uses it, and a save is refused when another active grade already has the same name.
 */
using ERP.Dal.Interface;
using ERP.Model;
using System;
using System.Linq;

namespace ERP.Dal.Implemention
{
    /// <summary>
    /// EmployeeGrade service
    /// </summary>
    public class EmployeeGradeService : IEmployeeGradeService
    {
        /// <summary>
        /// Gets the list of employeeGrade
        /// </summary>
        /// <returns>List of EmployeeGrade</returns>
        public Result<System.Collections.Generic.List<EmployeeGrade>> GetEmployeeGradeList()
        {
            Result<System.Collections.Generic.List<EmployeeGrade>> result = new Result<System.Collections.Generic.List<EmployeeGrade>>();

            IQueryable<EmployeeGrade> list;
            try
            {
                // Starting from false means any exception thrown before the final assignment
                // yields a failed result.
                result.IsSuccess = false;
                using (var db = new ERPEntities())
                {
                    // Only grades with IsActive set are returned, so soft-deleted grades vanish
                    // from this list. The query runs at ToList, not here.
                    list = db.EmployeeGradeMasters.Where(e => e.IsActive == true).Select(e => new EmployeeGrade { EmployeeGradeID = e.EmployeeGradeID, EmployeeGradeName = e.EmployeeGrade });
                    // Materializing inside the using block is required, since the query is
                    // deferred and the context is disposed when the block ends.
                    result.Data = list.ToList();
                }
                result.IsSuccess = true;
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                // The raw exception message is returned here, while the other methods in the class
                // return GlobalMsg.ExceptionErrMsg.
                result.Message = ex.Message;
                result.Exception = ex;
            }
            return result;
        }

        /// <summary>
        /// Deletes the employeeGrade by identifier.
        /// </summary>
        /// <param name="p_EmployeeGradeId">The p_ employeeGrade identifier.</param>
        /// <returns>True if the employeeGrade deleted else false</returns>
        public Result<bool> DeleteEmployeeGradeById(Guid p_EmployeeGradeId, Guid p_UserId)
        {
            Result<bool> result = new Result<bool>();
            int count;
            EmployeeGradeMaster employeeGradeMaster;
            try
            {
                result.IsSuccess = false;
                using (var db = new ERPEntities())
                {
                    // This counts active employees on the grade. Any count above zero refuses the
                    // delete with ReferenceExistMsg, and employees that are themselves inactive do
                    // not count.
                    count = db.EmployeeMasters.Where(e => e.EmployeeGradeId == p_EmployeeGradeId && e.IsActive == true).Count();
                    if (count <= 0)
                    {
                        // IsActive is not part of this lookup, so a grade that was already
                        // deactivated is found and deactivated again, reporting success and
                        // updating the modified fields.
                        employeeGradeMaster = db.EmployeeGradeMasters.Where(e => e.EmployeeGradeID == p_EmployeeGradeId).FirstOrDefault();
                        if (employeeGradeMaster != null)
                        {
                            // The row is kept and only flagged inactive, stamped with the time and
                            // the user who removed it. That flag is what the list query and the
                            // duplicate check rely on.
                            employeeGradeMaster.IsActive = false;
                            employeeGradeMaster.ModifiedDate = DateTime.Now;
                            employeeGradeMaster.ModifiedBy = p_UserId;
                            db.SaveChanges();
                            result.IsSuccess = true;
                        }
                        else
                        {
                            // IsSuccess remains false, so an unknown ID comes back as a failure
                            // carrying NoRecordFoundMsg.
                            result.Message = Common.GlobalMsg.NoRecordFoundMsg;
                        }
                    }
                    else
                    {
                        result.Message = Common.GlobalMsg.ReferenceExistMsg;
                    }
                }
                if (result.IsSuccess)
                {
                    // Data is set to true only when the soft delete completed.
                    result.Data = true;
                }
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                // A fixed message goes to the caller, and the original exception is kept in
                // Exception.
                result.Message = Common.GlobalMsg.ExceptionErrMsg;
                result.Exception = ex;
            }
            return result;
        }

        /// <summary>
        /// Gets the employeeGrade by id.
        /// </summary>
        /// <param name="p_EmployeeGradeId">The p_ employeeGrade identifier.</param>
        /// <returns>EmployeeGrade data</returns>
        public Result<EmployeeGrade> GetEmployeeGradeById(Guid p_EmployeeGradeId)
        {
            Result<EmployeeGrade> result = new Result<EmployeeGrade>();
            IQueryable<EmployeeGrade> employeeGrade;
            EmployeeGrade selectedEmployeeGrade;
            try
            {
                result.IsSuccess = false;
                using (var db = new ERPEntities())
                {
                    // This lookup has no IsActive condition, so a deactivated grade is still
                    // returned when asked for by ID.
                    employeeGrade = db.EmployeeGradeMasters.Where(e => e.EmployeeGradeID == p_EmployeeGradeId).Select(e => new EmployeeGrade { EmployeeGradeID = e.EmployeeGradeID, EmployeeGradeName = e.EmployeeGrade });
                    // The query executes at FirstOrDefault. No match gives null, and the method
                    // then returns NoRecordFoundMsg with IsSuccess false.
                    selectedEmployeeGrade = employeeGrade.FirstOrDefault();
                    if (selectedEmployeeGrade != null)
                    {
                        result.IsSuccess = true;
                        result.Data = selectedEmployeeGrade;
                    }
                    else
                    {
                        result.Message = Common.GlobalMsg.NoRecordFoundMsg;
                    }
                }
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                result.Message = Common.GlobalMsg.ExceptionErrMsg;
                result.Exception = ex;
            }
            return result;
        }

        /// <summary>
        /// Saves the employeeGrade.
        /// </summary>
        /// <param name="p_EmployeeGrade">The p_ employeeGrade.</param>
        /// <returns>True if data has been saved</returns>
        public Result<bool> SaveEmployeeGrade(EmployeeGrade p_EmployeeGrade, Guid p_UserId)
        {
            Result<bool> result = new Result<bool>();
            EmployeeGradeMaster isExists;
            EmployeeGradeMaster employeeGradeMaster;
            try
            {
                result.IsSuccess = false;
                using (var db = new ERPEntities())
                {
                    // The duplicate check looks only at active grades other than the one being
                    // saved. Saving grade "A1" on its own record succeeds because its ID is
                    // excluded, but saving a different record as "A1" while an active "A1" exists
                    // returns AlreadyExistMsg with Data false. Inactive grades with the same name
                    // do not block the save.
                    isExists = db.EmployeeGradeMasters.Where(e => e.EmployeeGradeID != p_EmployeeGrade.EmployeeGradeID && e.EmployeeGrade == p_EmployeeGrade.EmployeeGradeName && e.IsActive == true).FirstOrDefault();
                    if (isExists == null)
                    {
                        employeeGradeMaster = new EmployeeGradeMaster();
                        // Guid.Empty in EmployeeGradeID is the signal to insert, and any other ID
                        // updates the stored row.
                        if (p_EmployeeGrade.EmployeeGradeID == Guid.Empty)
                        {
                            employeeGradeMaster.EmployeeGradeID = Guid.NewGuid();
                            employeeGradeMaster.IsActive = true;
                            employeeGradeMaster.CreatedDate = DateTime.Now;
                            employeeGradeMaster.CreatedBy = p_UserId;
                            // A new grade gets CreatedBy and both timestamps now, but not
                            // ModifiedBy.
                            employeeGradeMaster.ModifiedDate = DateTime.Now;
                        }
                        else
                        {
                            // The update path loads the existing row through the context,
                            // replacing the new object, so edits to it are tracked and written by
                            // SaveChanges.
                            employeeGradeMaster = db.EmployeeGradeMasters.Where(e => e.EmployeeGradeID == p_EmployeeGrade.EmployeeGradeID).FirstOrDefault();
                            employeeGradeMaster.ModifiedDate = DateTime.Now;
                            employeeGradeMaster.ModifiedBy = p_UserId;
                        }
                        // The name is copied on both paths after the branch, so inserts and
                        // updates share this step.
                        employeeGradeMaster.EmployeeGrade = p_EmployeeGrade.EmployeeGradeName;
                        if (p_EmployeeGrade.EmployeeGradeID == Guid.Empty)
                        {
                            // Add runs for inserts only, because an updated row is already tracked
                            // by the context.
                            db.EmployeeGradeMasters.Add(employeeGradeMaster);
                        }
                        db.SaveChanges();
                        result.IsSuccess = true;
                        // Id holds the saved key as text, which gives callers the generated GUID
                        // after an insert.
                        result.Id = Convert.ToString(employeeGradeMaster.EmployeeGradeID);
                        result.Data = true;
                    }
                    else
                    {
                        result.IsSuccess = false;
                        result.Data = false;
                        result.Message = Common.GlobalMsg.AlreadyExistMsg;
                    }
                }
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                result.Message = Common.GlobalMsg.ExceptionErrMsg;
                result.Exception = ex;
            }
            return result;
        }
    }
}
