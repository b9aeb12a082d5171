-- The rows the start and the jobs need: one organization and unit, its currency and country, an
-- administrator (persona security user, password, organization unit, group, access points),
-- the application parameters read at start, the subsystems and the codes the customer, order
-- and product jobs look up, and where the address-quality service and the reporting server of
-- the third-party interfaces listen (their stand-ins in stubs/ on this machine). The
-- administrator signs in as ADMIN with the password calnenix; its stored password is SHA-1 over
-- the user id and the password, as the authentication web service computes it.

INSERT INTO app_currency (currency_code, descr, currency_symbol, currency_precision, addoper) VALUES
  ('USD', 'US Dollar', '$', 2, 'ADMIN');
INSERT INTO app_exchange_rate (base_currency_code, currency_code, xrate, xrate_date, addoper) VALUES
  ('USD', 'USD', 1, DATE '2000-01-01', 'ADMIN');
INSERT INTO app_country (country_code, country_descr, active_flag, validate_state_flag, validate_postal_code_flag, currency_code, iso2_country_code, display_order, addoper) VALUES
  ('USA', 'United States', 'Y', 'N', 'N', 'USD', 'US', 1, 'ADMIN');
-- Canadian addresses go through the address-quality service.
INSERT INTO app_country (country_code, country_descr, active_flag, validate_state_flag, validate_postal_code_flag, iso2_country_code, display_order, address_interface, addoper) VALUES
  ('CAN', 'Canada', 'Y', 'N', 'N', 'CA', 2, 'UNIVERSAL_ADDRESS', 'ADMIN');

INSERT INTO app_organization (org_id, org_name, currency_code, default_country_code, fiscal_year_end, addoper) VALUES
  ('CALNENIX', 'CALNENIX Association', 'USD', 'USA', 12, 'ADMIN');
INSERT INTO app_org_unit (org_id, org_unit_id, org_unit_name, active_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'CALNENIX Association', 'Y', 'ADMIN');

INSERT INTO psm_user (user_id, user_name, description, active_flag, super_user_flag, locked_flag, network_account_flag, password_change_req_flag, addoper) VALUES
  ('ADMIN', 'Administrator', 'Administrator', 'Y', 'Y', 'N', 'N', 'N', 'ADMIN');
INSERT INTO psm_user_password (user_id, password) VALUES
  ('ADMIN', '\x314228bbc3013445199604d82b83017d2287b68e');
INSERT INTO psm_orgunit_member (user_id, org_id, org_unit_id, default_flag, addoper) VALUES
  ('ADMIN', 'CALNENIX', 'CALNENIX', 'Y', 'ADMIN');
INSERT INTO psm_group (group_id, group_name, group_description, active_flag, org_id, org_unit_id, addoper) VALUES
  ('ADMIN', 'Administrators', 'Administrators', 'Y', 'CALNENIX', 'CALNENIX', 'ADMIN');
INSERT INTO psm_group_member (group_id, user_id, org_id, org_unit_id, addoper) VALUES
  ('ADMIN', 'ADMIN', 'CALNENIX', 'CALNENIX', 'ADMIN');
INSERT INTO psm_accesspoint (accesspoint_code, accesspoint_descr, active_flag, administrative_flag, addoper) VALUES
  ('WEBSERVICE', 'Web service access', 'Y', 'N', 'ADMIN'),
  ('EDITBATCH', 'Edit batches', 'Y', 'N', 'ADMIN'),
  ('POSTBATCH', 'Post batches', 'Y', 'N', 'ADMIN');
INSERT INTO psm_accesspoint_permission (group_id, accesspoint_code, org_id, org_unit_id, addoper) VALUES
  ('ADMIN', 'WEBSERVICE', 'CALNENIX', 'CALNENIX', 'ADMIN'),
  ('ADMIN', 'EDITBATCH', 'CALNENIX', 'CALNENIX', 'ADMIN'),
  ('ADMIN', 'POSTBATCH', 'CALNENIX', 'CALNENIX', 'ADMIN');

INSERT INTO app_parameter (subsystem, parameter_name, parameter_value, description, addoper) VALUES
  ('CUS', 'CUSTOMER_ID_LENGTH', '12', 'Length of a master customer id', 'ADMIN'),
  ('CUS', 'CUSTOMER_ID_PREFIX', '', 'Prefix of new master customer ids', 'ADMIN'),
  ('CUS', 'CHECKDUPLEMAIL', 'N', 'Check duplicate e-mail addresses', 'ADMIN'),
  ('CUS', 'ONLINE_DUP_CUST_CHECK', 'N', 'Check for duplicate customers on save', 'ADMIN'),
  ('CUS', 'USE_HOUSEHOLDING', 'N', 'Use households', 'ADMIN'),
  ('APP', 'ADRINTERFACEINDICATOR', 'N', 'Address validation interface installed', 'ADMIN'),
  ('APP', 'DEFAULT_MAX_QUERY_SIZE', '1000', 'Largest number of rows a query returns', 'ADMIN'),
  ('APP', 'MULTI_ORG_SWITCH', 'N', 'Switch between organizations', 'ADMIN'),
  ('APP', 'PASSWORD_EXPIRATION_PERIOD', '90', 'Days a password stays valid', 'ADMIN'),
  ('APP', 'GDPR_ENABLE', 'N', 'GDPR consent tracking', 'ADMIN'),
  ('ORD', 'ORDERVIEWMONTHLIMIT', '3', 'Months of orders shown', 'ADMIN');

INSERT INTO app_subsystem (subsystem, subsystem_name, active_flag, financial_flag, product_flag, addoper) VALUES
  ('APP', 'Application', 'Y', 'N', 'N', 'ADMIN'),
  ('CUS', 'Customers', 'Y', 'N', 'N', 'ADMIN'),
  ('ORD', 'Orders', 'Y', 'Y', 'N', 'ADMIN'),
  ('FAR', 'Accounts Receivable', 'Y', 'Y', 'N', 'ADMIN'),
  ('INV', 'Inventory', 'Y', 'Y', 'Y', 'ADMIN'),
  ('MISC', 'Miscellaneous', 'Y', 'Y', 'Y', 'ADMIN');

INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('CUS', 'CUSTOMER_CLASS', 'Customer class', 'Y', 'Y', 'INDIV', 'ADMIN'),
  ('CUS', 'CUSTOMER_STATUS', 'Customer status', 'Y', 'Y', 'ACTIVE', 'ADMIN'),
  ('CUS', 'ADDRESS_TYPE', 'Address type', 'Y', 'Y', 'HOME', 'ADMIN'),
  ('CUS', 'ADDRESS_STATUS', 'Address status', 'Y', 'Y', 'GOOD', 'ADMIN'),
  ('ORD', 'ORDER_STATUS', 'Order status', 'Y', 'Y', 'A', 'ADMIN'),
  ('ORD', 'ORDER_METHOD', 'Order method', 'Y', 'Y', 'MAIL', 'ADMIN'),
  ('ORD', 'PRODUCT_STATUS', 'Product status', 'Y', 'Y', 'A', 'ADMIN'),
  ('INV', 'PRODUCT_TYPE', 'Product type', 'Y', 'Y', 'STOCK', 'ADMIN'),
  ('INV', 'LINE_STATUS', 'Line status', 'Y', 'Y', 'A', 'ADMIN'),
  ('INV', 'FULFILL_STATUS', 'Fulfillment status', 'Y', 'Y', 'A', 'ADMIN'),
  ('MISC', 'PRODUCT_TYPE', 'Product type', 'Y', 'Y', 'MISC', 'ADMIN'),
  ('MISC', 'LINE_STATUS', 'Line status', 'Y', 'Y', 'A', 'ADMIN'),
  ('MISC', 'FULFILL_STATUS', 'Fulfillment status', 'Y', 'Y', 'A', 'ADMIN');

INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('CUS', 'CUSTOMER_CLASS', 'INDIV', 'Individual', 1, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'CUSTOMER_CLASS', 'COMPANY', 'Company', 2, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'CUSTOMER_STATUS', 'ACTIVE', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'CUSTOMER_STATUS', 'INACTIVE', 'Inactive', 2, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'ADDRESS_TYPE', 'HOME', 'Home', 1, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'ADDRESS_TYPE', 'WORK', 'Work', 2, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'ADDRESS_STATUS', 'GOOD', 'Good', 1, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'ADDRESS_STATUS', 'BAD', 'Bad', 2, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'ORDER_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'ORDER_STATUS', 'C', 'Cancelled', 2, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'ORDER_METHOD', 'MAIL', 'Mail', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'ORDER_METHOD', 'WEB', 'Web', 2, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'PRODUCT_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'PRODUCT_STATUS', 'I', 'Inactive', 2, 'Y', 'Y', 'ADMIN'),
  ('INV', 'PRODUCT_TYPE', 'STOCK', 'Stock item', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'LINE_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'LINE_STATUS', 'C', 'Cancelled', 2, 'Y', 'Y', 'ADMIN'),
  ('INV', 'FULFILL_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('MISC', 'PRODUCT_TYPE', 'MISC', 'Miscellaneous', 1, 'Y', 'Y', 'ADMIN'),
  ('MISC', 'LINE_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('MISC', 'LINE_STATUS', 'C', 'Cancelled', 2, 'Y', 'Y', 'ADMIN'),
  ('MISC', 'FULFILL_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN');

INSERT INTO app_interface_parameter (org_id, org_unit_id, interface, parameter_name, parameter_value, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'UNIVERSAL_ADDRESS', 'HOST', 'localhost', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'UNIVERSAL_ADDRESS', 'PORT', '8771', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'ADVANCE_DUP_MATCH', 'HOST', 'localhost', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'ADVANCE_DUP_MATCH', 'PORT', '8771', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'BUSINESSOBJECTS', 'SERVER', 'localhost', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'BUSINESSOBJECTS', 'PORT', '8772', 'ADMIN');

-- Products and inventory, meetings, facilities, exhibitions, speakers, advertising: the list-price
-- rate structure (the organization's default) with each subsystem's default rate code, the codes
-- a new product, rate and price take.
INSERT INTO app_subsystem (subsystem, subsystem_name, active_flag, financial_flag, product_flag, addoper) VALUES
  ('MTG', 'Meetings', 'Y', 'Y', 'Y', 'ADMIN'),
  ('XBT', 'Exhibitions', 'Y', 'Y', 'Y', 'ADMIN'),
  ('ADV', 'Advertising', 'Y', 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO rate_structure (org_id, org_unit_id, rate_structure, descr, sort_order, default_structure_flag, member_price_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'LIST', 'List price', 1, 'Y', 'N', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO rate_structure_default_rate (org_id, org_unit_id, rate_structure, subsystem, default_rate_code, def_rate_structure_rate_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'LIST', 'MISC', 'STD', 'Y', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'LIST', 'INV', 'STD', 'Y', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'LIST', 'MTG', 'STD', 'Y', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'LIST', 'XBT', 'STD', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO fgl_account_master (org_id, account, description, active_flag, account_class_code, account_function_code, addoper) VALUES
  ('CALNENIX', '1300', 'Inventory', 'Y', 'A', 'INV', 'ADMIN'),
  ('CALNENIX', '5100', 'Cost of goods sold', 'Y', 'X', 'COGS', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO product_warehouse (org_id, org_unit_id, warehouse_id, warehouse_name, active_flag, validate_bins_flag, pos_flag, country_code, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'MAIN', 'Main warehouse', 'Y', 'Y', 'N', 'USA', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO product_warehouse_bin (org_id, org_unit_id, warehouse_id, bin_location, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'MAIN', 'A1', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('MISC', 'RATE', 'Rate code', 'Y', 'Y', 'STD', 'ADMIN'),
  ('INV', 'RATE', 'Rate code', 'Y', 'Y', 'STD', 'ADMIN'),
  ('MTG', 'RATE', 'Rate code', 'Y', 'Y', 'STD', 'ADMIN'),
  ('MTG', 'PRODUCT_TYPE', 'Product type', 'Y', 'Y', 'M', 'ADMIN'),
  ('XBT', 'RATE', 'Rate code', 'Y', 'Y', 'STD', 'ADMIN'),
  ('XBT', 'PRODUCT_TYPE', 'Product type', 'Y', 'Y', 'EXHIBITION', 'ADMIN'),
  ('XBT', 'BADGE_PER', 'Free badges per', 'Y', 'Y', 'BOOTH', 'ADMIN'),
  ('XBT', 'BOOTH_PRICING', 'Booth pricing', 'Y', 'Y', 'SQUNIT', 'ADMIN'),
  ('INV', 'TXN_TYPE', 'Inventory transaction type', 'Y', 'Y', 'RCPT', 'ADMIN'),
  ('INV', 'COST_METHOD', 'Cost method', 'Y', 'Y', 'AVERAGE', 'ADMIN'),
  ('INV', 'ADJUSTMENT', 'Adjustment reason', 'Y', 'Y', 'DAMAGED', 'ADMIN'),
  ('ORD', 'UNIT_OF_MEASURE', 'Unit of measure', 'Y', 'Y', 'EACH', 'ADMIN'),
  ('ORD', 'PRICING_METHOD', 'Pricing method', 'Y', 'Y', 'PROD', 'ADMIN'),
  ('ORD', 'SHORT_PAY_PROC', 'Short pay procedure', 'Y', 'Y', 'REJECT', 'ADMIN'),
  ('ADV', 'RATE', 'Rate code', 'Y', 'Y', 'X6', 'ADMIN'),
  ('ADV', 'CONTRACT_STATUS', 'Contract status', 'Y', 'Y', 'ACTIVE', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('MISC', 'RATE', 'STD', 'Standard', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'RATE', 'STD', 'Standard', 1, 'Y', 'Y', 'ADMIN'),
  ('MTG', 'RATE', 'STD', 'Standard', 1, 'Y', 'Y', 'ADMIN'),
  ('MTG', 'PRODUCT_TYPE', 'M', 'Meeting', 1, 'Y', 'Y', 'ADMIN'),
  ('MTG', 'PRODUCT_TYPE', 'S', 'Session', 2, 'Y', 'Y', 'ADMIN'),
  ('XBT', 'RATE', 'STD', 'Standard', 1, 'Y', 'Y', 'ADMIN'),
  ('XBT', 'PRODUCT_TYPE', 'EXHIBITION', 'Exhibition', 1, 'Y', 'Y', 'ADMIN'),
  ('XBT', 'PRODUCT_TYPE', 'BOOTH', 'Booth', 2, 'Y', 'Y', 'ADMIN'),
  ('XBT', 'BADGE_PER', 'BOOTH', 'Booth', 1, 'Y', 'Y', 'ADMIN'),
  ('XBT', 'BOOTH_PRICING', 'SQUNIT', 'Per square unit', 1, 'Y', 'Y', 'ADMIN'),
  ('XBT', 'BOOTH_PRICING', 'PRODUCT', 'Per product', 2, 'Y', 'Y', 'ADMIN'),
  ('INV', 'PRODUCT_TYPE', 'I', 'Individual item', 2, 'Y', 'Y', 'ADMIN'),
  ('INV', 'TXN_TYPE', 'RCPT', 'Receipt', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'TXN_TYPE', 'ADJ', 'Adjustment', 2, 'Y', 'Y', 'ADMIN'),
  ('INV', 'COST_METHOD', 'AVERAGE', 'Average cost', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'ADJUSTMENT', 'DAMAGED', 'Damaged', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'UNIT_OF_MEASURE', 'EACH', 'Each', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'PRICING_METHOD', 'PROD', 'Product', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'SHORT_PAY_PROC', 'REJECT', 'Reject', 1, 'Y', 'Y', 'ADMIN'),
  ('ADV', 'CONTRACT_STATUS', 'ACTIVE', 'Active', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- An advertising rate of six insertions (its frequency commitment in option 1).
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, option_1, addoper) VALUES
  ('ADV', 'RATE', 'X6', 'Six insertions', 1, 'Y', 'Y', '6', 'ADMIN') ON CONFLICT DO NOTHING;
-- A customer kept as a speaker and an advertiser; a customer status is active when its code's option 2 says ACTIVE.
UPDATE app_code SET option_2 = 'ACTIVE' WHERE subsystem = 'CUS' AND type = 'CUSTOMER_STATUS' AND code = 'ACTIVE';
INSERT INTO customer (master_customer_id, sub_customer_id, org_id, org_unit_id, record_type, first_name, last_name, label_name, search_name, customer_class_code, customer_status_code, addoper) VALUES
  ('000000900001', 0, 'CALNENIX', 'CALNENIX', 'I', 'Sam', 'Speaker', 'Sam Speaker', 'SPEAKER', 'INDIV', 'ACTIVE', 'ADMIN'),
  ('000000900002', 0, 'CALNENIX', 'CALNENIX', 'C', NULL, 'Acme Ads', 'Acme Ads', 'ACME ADS', 'COMPANY', 'ACTIVE', 'ADMIN') ON CONFLICT DO NOTHING;
